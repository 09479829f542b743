' Imports a Pattern Systems job file into the shared DataCollection and lets the user pick the
' file's layout and two import options. btnSelect_Click asks for a .dat file and passes it to
' ImportPatSysJob, which reads comma-delimited fields record by record and adds one ImpDataItems
' entry per cuttable row, using GetThickness to pull the thickness out of the material description
' in the old layout. Option choices are stored with SaveSetting under the Mac2Code key and
' restored in frmMain_Load, and the chosen layout decides how many fields each record holds. The
' form closes only after a complete import; a failure empties the collected items and shows an
' error.
Option Strict Off
Option Explicit On

Imports rcIWDataCollection.clsDataCollection
Imports rcIWDataCollection.ImportedDataItems 
Imports rcIWDataCollection.clsImportFileListItem
Imports System.Windows.Forms

Friend Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ImportPatSysJob adds rows to its ImpDataItems and replaces that collection on failure; this
    ''' form never creates DataCollection itself, so it must be set before an import runs.
    ''' </summary>
    Public DataCollection As rcIWDataCollection.clsDataCollection
    ''' <summary>
    ''' Set only when every record was read without an exception; btnSelect_Click uses it to decide
    ''' between closing the form and showing the error.
    ''' </summary>
    Private bImportSuccessful As Boolean

	Private Sub ImportPatSysJob(ByRef InFile As String)

        Dim intFileNum As Short
        Dim strLotNum As String
        Dim strCustNum As String
        Dim strPartNum As String
        Dim strNumOfBlks As String
        Dim strCstName As String
        Dim strOrdNum As String
        Dim strMatCode As String
        Dim strMatDesc As String
        Dim strThickness As String
        Dim strXDim As String
        Dim strZDim As String
        Dim strThkMin As String
        Dim strThkMax As String
        Dim strSetNum As String
        Dim strQty As String
        Dim strOptFile As String
        Dim strGrpCode As String
        Dim strLabelFld1 As String
        Dim strLabelFld2 As String
        Dim strSheetZrot As String
        Dim strVenName As String
        Dim strGrain As String
        Dim strTotSlices As String
        Dim strSliceQty As String

        ' Temporary strings in order to read the records

        Dim tmpThickness As String

        ' The Finally block closes the file on every path, including the early Exit Sub after
        ' success.
        Try
            intFileNum = FreeFile()
            FileOpen(intFileNum, InFile, OpenMode.Input)
            Do Until EOF(intFileNum)
                ' New layout: each record is 22 fields in this fixed order, so a file with a
                ' different field count shifts every later value into the wrong variable.
                If Not optOldVersion.Checked Then
                    Input(intFileNum, strOptFile)
                    Input(intFileNum, strNumOfBlks)
                    Input(intFileNum, strMatDesc)
                    Input(intFileNum, strZDim)
                    Input(intFileNum, strXDim)
                    Input(intFileNum, strOrdNum)
                    Input(intFileNum, strCustNum)
                    Input(intFileNum, strPartNum)
                    Input(intFileNum, strQty)
                    Input(intFileNum, strLabelFld1)
                    Input(intFileNum, strGrain)
                    Input(intFileNum, strMatCode)
                    Input(intFileNum, strVenName)
                    ' Read only to keep the field position; the new layout passes an empty
                    ' thickness to Add.
                    Input(intFileNum, tmpThickness)
                    Input(intFileNum, strSetNum)
                    Input(intFileNum, strThkMin)
                    Input(intFileNum, strThkMax)
                    Input(intFileNum, strCstName)
                    Input(intFileNum, strGrpCode)
                    Input(intFileNum, strTotSlices)
                    Input(intFileNum, strSliceQty)
                    Input(intFileNum, strLotNum)
                    ' Grain is forced to "0" unless the user asked to keep the imported grain.
                    If Not chkIncludeImportGrain.Checked Then
                        strGrain = "0"
                    End If
                    If chkXYDim.Checked Then
                        ' For example XDim 24 and ZDim 36 give the label "24x36".
                        strLabelFld2 = strXDim & "x" & strZDim
                    Else
                        strLabelFld2 = ""
                    End If
                Else
                    ' Old layout: six fields per record, and the thickness is not a field of its
                    ' own.
                    Input(intFileNum, strOptFile)

                    'Get the Material Description which contains the material and thickness.
                    'after getting it,  parse out the thickness and trim the extra spaces
                    Input(intFileNum, strMatDesc)
                    Input(intFileNum, strSheetZrot)
                    Input(intFileNum, strNumOfBlks)
                    Input(intFileNum, strSliceQty)
                    Input(intFileNum, strQty)

                    strThickness = GetThickness(strMatDesc)

                End If
                ' UCase makes the test case-insensitive, so "part.dxf" and "PART.DXF" are both
                ' kept as is while "part" becomes "part.dxf".
                If InStr(UCase(strOptFile), ".DXF") Then
                Else
                    'if an extension was not specified, 
                    ' add one 
                    strOptFile = strOptFile & ".dxf"
                End If

                If Not optOldVersion.Checked Then
                    ' New-layout rows are always added with a sheet rotation of "0".
                    strSheetZrot = "0"
                    ' Rows whose description starts with the exact text "DO NOT CUT" are skipped;
                    ' the comparison is case-sensitive.
                    If Not Mid(strMatDesc, 1, 10) = "DO NOT CUT" Then
                        DataCollection.ImpDataItems.Add(strOptFile, strMatDesc, strXDim, strZDim, "", _
                            strNumOfBlks, strPartNum, "", strSheetZrot, strQty, strSliceQty, strTotSlices, strLabelFld2, _
                            "", "", "", "", "", "", "", "", "", "", _
                            "", "", "", "", "", "", "", "", "", "", _
                            strGrain, "90", _
                            "", "", "", "", "", "", "", "", "", "", _
                            "", "", "", "", "", "", "", _
                            2, 2, _
                            "", "", True, 0, "Same as Material", False, "0", "")
                    End If
                Else
                ' Every branch yields 0, so old-layout rows also get rotation 0; with Option
                ' Strict Off a non-numeric value fails the comparison with 0 and raises an
                ' exception, which the Catch below turns into a failed import.
                Select Case strSheetZrot
                    Case 0
                        strSheetZrot = 0
                    Case 1
                        strSheetZrot = 0
                    Case Else
                        strSheetZrot = 0
                End Select
                If Not Mid(strMatDesc, 1, 10) = "DO NOT CUT" Then
                    DataCollection.ImpDataItems.Add(strOptFile, strMatDesc, strXDim, strZDim, strThickness, _
                        strNumOfBlks, strPartNum, "", strSheetZrot, strQty, strSliceQty, strTotSlices, strLabelFld2, _
                        "", "", "", "", "", "", "", "", "", "", _
                        "", "", "", "", "", "", "", "", "", "", _
                        strGrain, "90", _
                        "", "", "", "", "", "", "", "", "", "", _
                        "", "", "", "", "", "", "", _
                        2, 2, _
                        "", "", True, 0, "Same as Material", False, "0", "")
                End If
                End If
            Loop
            bImportSuccessful = True
            Exit Sub
        Catch ex As Exception
            ' Replacing the collection discards any rows already added from this file, so a
            ' partial import is never kept.
            DataCollection.ImpDataItems = New rcIWDataCollection.ImportedDataItems
        Finally
            FileClose(intFileNum)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the trailing run of digits and dots from a material description, trimmed, or Nothing
    ''' when no other character is found.
    ''' </summary>
    Private Function GetThickness(ByVal psMatDesc As String) As String
        Dim i As Short
        Dim ThisThick As Short
        Dim bFound As Boolean
        bFound = False
        ' Scans backwards from the last non-space character until it meets a character that is
        ' neither a digit nor ".".
        For i = Len(RTrim(psMatDesc)) To 1 Step -1
            If Not IsNumeric(Mid(psMatDesc, i, 1)) And Mid(psMatDesc, i, 1) <> "." Then
                ThisThick = i
                bFound = True
                Exit For
            End If
        Next i
        If bFound Then
            ' Mid starts at the boundary character itself, so only a space boundary is trimmed
            ' away: "OAK 0.75" stops at position 4 and gives " 0.75", trimmed to "0.75".
            GetThickness = RTrim(LTrim(Mid(psMatDesc, ThisThick)))
        End If
    End Function

    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim strFormat As String
        Dim strXYDimOption As String

	    ' Format "True" means the old layout and is the default when nothing was saved yet.
	    strFormat = GetSetting("Mac2Code", "PSImportWiz", "Format", "True")
        strXYDimOption = GetSetting("Mac2Code", "PSImportWiz", "XYDim", "False")
        If strFormat = "True" Then
            ' The old layout has no X/Z fields, so the XY label option is disabled and its saved
            ' value cleared.
            optOldVersion.Checked = True
            chkXYDim.Enabled = False
            chkXYDim.Checked = False
            Call SaveSetting("Mac2Code", "PSImportWiz", "XYDim", "False")
        Else
            optNewVersion.Checked = True
            chkXYDim.Enabled = True
            chkXYDim.Checked = False
        End If
        ' Setting Checked raises chkXYDim_CheckedChanged, which writes the value straight back to
        ' the settings.
        If strXYDimOption = "True" Then
            chkXYDim.Checked = True
        Else
            chkXYDim.Checked = False
        End If

	End Sub
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Dim strFileName As String
        Dim dlgResult As System.Windows.Forms.DialogResult
        OpenFileDialog1.DefaultExt = "Dat"
        OpenFileDialog1.Title = "Pattern Systems Import File"
        OpenFileDialog1.FilterIndex = 1
        With OpenFileDialog1
            ' Starts in the folder used for the last successful selection, if one was saved.
            If Len(GetSetting("Mac2Code", "Paths", "PatSysImpDir", "")) > 0 Then
                .InitialDirectory = GetSetting("Mac2Code", "Paths", "PatSysImpDir", "")
            End If
            .Filter = "Pattern Systems Job Files (*.dat)|*.dat|All Files (*.*)|*.*"
            .FileName = ""
            dlgResult = .ShowDialog()
            If dlgResult = System.Windows.Forms.DialogResult.OK Then
                ' The folder is saved before the import runs, so it is remembered even when the
                ' file turns out to be invalid.
                Call SaveSetting("Mac2Code", "Paths", "PatSysImpDir", System.IO.Path.GetDirectoryName(OpenFileDialog1.FileName))
                strFileName = .FileName
                ImportPatSysJob(strFileName)
            End If
        End With
        If dlgResult = System.Windows.Forms.DialogResult.OK Then
            ' A success closes the form, leaving the imported rows in DataCollection; on a failure
            ' the form stays open so another file can be chosen.
            If bImportSuccessful Then
                Me.Close()
            Else
                MessageBox.Show("Invalid data file.  Verify this file was created by Pattern Systems.", "Router-SELTEVIA Automation Suite", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End If
        End If
    End Sub
    Private Sub chkIncludeImportGrain_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncludeImportGrain.CheckedChanged
    End Sub
	'UPGRADE_WARNING: Event chkXYDim.CheckStateChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkXYDim_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkXYDim.CheckedChanged
        ' Persists the checkbox on every change, including changes made in code by the load and
        ' option handlers.
        Select Case chkXYDim.Checked
            Case False
                Call SaveSetting("Mac2Code", "PSImportWiz", "XYDim", "False")
            Case True
                Call SaveSetting("Mac2Code", "PSImportWiz", "XYDim", "True")
        End Select
    End Sub
    ''' <summary>
    ''' Saves the old layout as the default and turns off the XY label option, which only applies to
    ''' the new layout.
    ''' </summary>
    Private Sub optOldVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optOldVersion.Click
        Call SaveSetting("Mac2Code", "PSImportWiz", "Format", "True")
        chkXYDim.Enabled = False
        chkXYDim.Checked = False
        Call SaveSetting("Mac2Code", "PSImportWiz", "XYDim", "False")
    End Sub
	'UPGRADE_WARNING: Event optNewVersion.Click has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="92AFD9A0-FDF8-401E-931F-DB11051CBC62"'
    Private Sub optNewVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNewVersion.Click
        ' Saves the new layout as the default and re-enables the options that only apply to it;
        ' the XY label starts unchecked again.
        Call SaveSetting("Mac2Code", "PSImportWiz", "Format", "False")
        chkXYDim.Enabled = True
        chkXYDim.Checked = False
        chkIncludeImportGrain.Enabled = True
    End Sub
End Class
