' Adds a dropped drawing file to the current job as a new part and previews whichever part is
' selected in dgParts. ProcessFile checks the file type and path length and picks a material and
' orientation from the first job record. It then adds the part through Data.AddPart, sets its
' PassedPartName, and adds the grid row, tagged variables and dynamic variables. Grid events link
' selection to PreviewDrawing and to LoadDgTaggedVars, and the Delete key asks for confirmation
' before DeleteParts. PreviewDrawing sends commands to the drawing host through
' My.Application.objAcad and polls USERI3 for up to 2.5 seconds for the image, sharing
' intLastRowIndex, bDeletingPart and bLoadingDGParts with the grid handlers.
Imports System.IO

Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

    Private Const XDIM As String = "45"
    Private Const YDIM As String = "27"
    Private Const ZDIM As String = ".05"
    Private Const PARTNUM As String = "3"
    Private Const PARTNAME As String = "SamplePart.dwg"

    ''' <summary>
    ''' Each check that fails returns before any record or grid row is created, so a rejected file
    ''' leaves the job unchanged.
    ''' </summary>
    Private Sub ProcessFile(ByVal fileName As String)
        Dim intNextPartNum As Integer
        Dim strPartMat As String
        Dim strDefaultPartOrientation As String
        Dim strPartGUID As String
        ' The type is upper-cased, so a name ending in "dwg" matches the "DWG" case below.
        Dim strPartType As String = UCase(Utilities.GetPartType(fileName))

        Select Case strPartType
            ' The three accepted types have no body and fall through to the checks that follow;
            ' any other type shows a message in the current language and exits.
            Case "DWG", "DXF", "SCN"
            Case Else
                Select Case Data.Defaults.LanguageId
                    Case LanguageIDs.ENG
                        MessageBox.Show(fileName + " has not been added to the job." + ControlChars.CrLf + ControlChars.CrLf + "The file type must be DWG, DXF, or SCN.", modStartUp.MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case LanguageIDs.CHS
                        MessageBox.Show(fileName + " 没有被加到工作上过。" + ControlChars.CrLf + ControlChars.CrLf + "文件类型必须是 DWG， DXF，或者 SCN。", modStartUp.MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case Else
                        MessageBox.Show(fileName + " has not been added to the job." + ControlChars.CrLf + ControlChars.CrLf + "The file type must be DWG, DXF, or SCN.", modStartUp.MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
                Exit Sub
        End Select

        ' A path of 81 characters or more is rejected; unlike the type message, this one is shown
        ' only in English.
        If fileName.Length > 80 Then
            MessageBox.Show("The maximum length of a path for a part drawing is 80." + ControlChars.CrLf + ControlChars.CrLf + fileName + " exceeds 80 characters and has not been added to the job.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' The next part number is the PartNum of the last grid row plus one, so a last row
        ' numbered 7 gives 8; an empty grid starts at 1.
        If dgParts.RowCount = 0 Then
            intNextPartNum = 1
        Else
            intNextPartNum = dgParts("PartNum", dgParts.RowCount - 1).Value + 1
        End If

        ' Single quotes in the job's default material are doubled for the filter expression, so
        ' Oak's becomes 'Oak''s'. Appending "" turns a DBNull default into an empty string.
        Data.dvMaterials.RowFilter = "MatDesc = '" & Replace(Data.dvJobRecords(0).Item("DefaultMaterial") & "", "'", "''") & "'"

        ' If the default material is not found, the first material in the unfiltered view is used.
        ' Both branches clear the filter so later users of dvMaterials see every row, and with no
        ' materials at all no part is added.
        If Data.dvMaterials.Count > 0 Then
            strPartMat = Data.dvMaterials(0).Item("MatDesc")
            Data.dvMaterials.RowFilter = ""
        Else
            Data.dvMaterials.RowFilter = ""
            If Data.dvMaterials.Count > 0 Then
                strPartMat = Data.dvMaterials(0).Item("MatDesc")
            Else
                MessageBox.Show("At least one material must exist prior to adding a part.", modStartUp.MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
        End If

        ' The job flags are tested in this order and the first true one sets the orientation code;
        ' HasBacksidePart and the fallback both give "1".
        If Data.dvJobRecords(0).Item("NestPart") Then
            strDefaultPartOrientation = "0"
        ElseIf Data.dvJobRecords(0).Item("CodeAsSinglePart") Then
            strDefaultPartOrientation = "2"
        ElseIf Data.dvJobRecords(0).Item("NestAndCodeSinglePart") Then
            strDefaultPartOrientation = "4"
        ElseIf Data.dvJobRecords(0).Item("IsIrregularPart") Then
            strDefaultPartOrientation = "5"
        ElseIf Data.dvJobRecords(0).Item("HasBacksidePart") Then
            strDefaultPartOrientation = "1"
        Else
            strDefaultPartOrientation = "1"
        End If

        ' The GUID is made outside the Try so the grid row and variables below can use it even if
        ' AddPart throws.
        strPartGUID = Utilities.ReturnGUID
        Try

            ' The arguments are positional. The job's DOITFile is passed twice, and the part
            ' number is passed both as a string and as an integer.
            Data.AddPart(strPartGUID, Data.dvJobRecords(0)("JobGUID"), fileName, strPartMat, Data.ReturnMaterialId(strPartMat), "", "", "", Data.dvJobRecords(0)("DefaultQty"), "", False, strDefaultPartOrientation, "", "", "", "", "", "", "", "", "", "", "", "", "", Data.dvJobRecords(0)("ShapeDone"), 0, Utilities.GetPartType(fileName), False, "", Data.dvJobRecords(0)("DOITFile"), Data.dvJobRecords(0)("DOITFile"), Data.dvJobRecords(0)("PrimaryDrawing"), Data.dvJobRecords(0)("SecondaryDrawing"), Data.dvJobRecords(0)("PrimaryPost"), Data.dvJobRecords(0)("SecondaryPost"), False, 90, CStr(intNextPartNum), intNextPartNum, "", "", "", False, False, False, True, Data.dvJobRecords(0)("StartPointLong"), False, "", True, True, True, True, True, True, "Same as Material", Data.dvJobRecords(0)("DefaultFillerQty"), False, "0")

            Dim iPartIndex As Integer
            Dim strPartName As String
            Dim blHasAssembly As Boolean
            Dim strAssemblyName As String

            ' The record AddPart just created is taken to be the last row of dvPartRecords.
            iPartIndex = Data.dvPartRecords.Count - 1

            strPartName = Utilities.GetPartNameFromPath(Data.dvPartRecords(iPartIndex)("PARTNAME"))
            strPartName = Utilities.StripExtension(strPartName)

            ' For an assembly, the assembly name is the part's file name without its extension;
            ' otherwise it is the job name.
            If Utilities.CheckBooleanNull(Data.dvPartRecords(iPartIndex).Item("IsAssembly")) Then
                blHasAssembly = True
                strAssemblyName = Utilities.StripExt(Utilities.GetPartNameFromPath(Data.dvPartRecords(iPartIndex)("PARTNAME")))
            Else
                blHasAssembly = False
                strAssemblyName = Data.dvJobRecords(0)("JobName")
            End If

            ' The passed name is built from the stored record's number, material code, dimensions
            ' and quantity, together with the job's delimiters and label info.
            Data.dvPartRecords(iPartIndex)("PassedPartName") = Utilities.GenPartName(strPartName, Data.dvPartRecords(iPartIndex).Item("PARTNUM"), Data.ReturnMaterialCode(Data.dvPartRecords(iPartIndex).Item("PartMaterial")), Data.dvPartRecords(iPartIndex).Item("XDIM"), Data.dvPartRecords(iPartIndex).Item("YDIM"), Data.dvPartRecords(iPartIndex).Item("ZDIM"), Data.dvPartRecords(iPartIndex).Item("Qty"), GenNameKey(True), Data.dvJobRecords(0).Item("Delimiter2"), Data.dvJobRecords(0).Item("Delimiter3"), Data.dvJobRecords(0).Item("Delimiter4"), Data.dvJobRecords(0).Item("Delimiter5"), strAssemblyName, blHasAssembly, Data.dvJobRecords(0).Item("LabelInfo1"), Data.dvJobRecords(0).Item("LabelInfo2"), Data.dvJobRecords(0).Item("LabelInfo3"), Data.dvJobRecords(0).Item("LabelInfo4"))
        Catch ex As Exception
            ' Errors are reported but not rethrown, so the grid row and variable records below are
            ' still added after a failure here.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try

        ' The grid shows only the file name taken from the path, while the full path is passed as
        ' well for later previews.
        AddPartToDataGrid(Utilities.GetPartNameFromPath(fileName), Data.dvJobRecords(0).Item("DefaultQty"), Data.ReturnMaterialId(strPartMat), "", "", "", fileName, strPartGUID, Data.dvJobRecords(0).Item("JobGUID"), strPartType)
        AddTaggedVars(fileName, strPartGUID)
        AddDynVars(fileName, Data.dvJobRecords(0).Item("JobGUID"))
    End Sub

    ''' <summary>
    ''' Delete does nothing extra when no rows are selected. On Yes, DeleteParts runs and the key is
    ''' not suppressed. On No, SuppressKeyPress keeps the grid from acting on the key itself.
    ''' </summary>
    Private Sub dgParts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgParts.KeyDown

        If e.KeyValue = Keys.Delete Then
            If dgParts.SelectedRows.Count > 0 Then
                Select Case Data.Defaults.LanguageId
                    Case LanguageIDs.ENG
                        If MessageBox.Show("Are you sure you want to delete the selected part(s)?", modStartUp.MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            DeleteParts(True)
                        Else
                            e.SuppressKeyPress = True
                        End If
                    Case LanguageIDs.CHS
                        If MessageBox.Show("你肯定你想删除被选择的部分吗？", modStartUp.MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            DeleteParts(True)
                        Else
                            e.SuppressKeyPress = True
                        End If
                    Case Else
                        If MessageBox.Show("Are you sure you want to delete the selected part(s)?", modStartUp.MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            DeleteParts(True)
                        Else
                            e.SuppressKeyPress = True
                        End If
                End Select
            End If
        End If

    End Sub

    ''' <summary>
    ''' Marks that a removal is under way; SelectionChanged clears the flag at the end of its run.
    ''' </summary>
    Private Sub dgParts_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles dgParts.RowsRemoved
        bDeletingPart = True
    End Sub

    Private Sub dgParts_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgParts.SelectionChanged
        ' Mono's grid raises this while the closed window is disposed and while its rows or
        ' columns are cleared, with no current row or no columns.
        If Disposing OrElse dgParts.CurrentRow Is Nothing OrElse dgParts.Columns.Count = 0 Then Exit Sub
        ' The wait cursor is reset to the default at the end of this handler.
        Cursor.Current = Cursors.WaitCursor

        ' Previews are drawn only when bTmpPreview is set; the tagged-variable load below runs
        ' either way.
        If bTmpPreview Then
            ' With one row, that row is selected and previewed without the name and last-row
            ' checks used when there are several rows.
            If dgParts.RowCount = 1 Then
                If Data.dvPartRecords.Count > 0 Then
                    dgParts.Rows(0).Selected = True
                    PreviewDrawing(Trim(dgParts.CurrentRow.Cells("FullPartName").Value), dgParts.CurrentRow.Cells("PartGUID").Value)
                Else
                    Select Case Data.Defaults.LanguageId
                        Case LanguageIDs.ENG
                        Case LanguageIDs.CHS
                        Case Else
                    End Select
                End If

            ElseIf dgParts.RowCount > 1 Then
                ' With several rows, the preview is redrawn only when the current row has a
                ' non-blank file name and differs from intLastRowIndex, so the event firing again
                ' on the same row does not rebuild it.
                If Not IsDBNull(Me.dgParts.CurrentRow.Cells("FullPartName").Value) AndAlso Trim(Me.dgParts.CurrentRow.Cells("FullPartName").Value) <> "" AndAlso intLastRowIndex <> Me.dgParts.CurrentRow.Index Then
                    PreviewDrawing(Trim(Me.dgParts.CurrentRow.Cells("FullPartName").Value), dgParts.CurrentRow.Cells("PartGUID").Value)
                End If
            Else
                Select Case Data.Defaults.LanguageId
                    Case LanguageIDs.ENG
                    Case LanguageIDs.CHS
                    Case Else
                End Select
            End If

        End If

        ' Tagged variables are not loaded while bLoadingDGParts is set. intLastRowIndex is updated
        ' here, which the check above depends on.
        If (dgParts.RowCount > 0) And Not bLoadingDGParts Then
            LoadDgTaggedVars(dgParts.CurrentRow.Cells("PartGUID").Value)
            intLastRowIndex = Me.dgParts.CurrentRow.Index
        End If

        ' Clears the flag set by dgParts_RowsRemoved.
        bDeletingPart = False

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' A multi-row selection, an active first tab or the PreviewOff setting gives a blank image or
    ''' no preview, and nothing is sent to the host. A job change also exits early.
    ''' </summary>
    Private Sub PreviewDrawing(ByVal strPath As String, ByVal psPartGUID As String)

        ' Static, so it keeps its value between calls. It holds the GUID of the last part
        ' previewed.
        Static sLastPartGUID As String
        Dim strCmd As String
        Dim strDynVars As String
        Dim blWaitForPreview As Boolean
        Dim intUserI3 As Integer
        Dim swPreviewWait As Stopwatch
        Dim strJobGUID As String
        Dim strTaggedVars As String
        Dim strPartFileType As String
        Dim bFirstTVChar As Boolean
        Dim bFirstDVChar As Boolean

        If dgParts.SelectedRows.Count > 1 Then
            Exit Sub
        End If

        If tcPreview_Know.Tabs(0).Active = True Then
            ShowPreview("c:\JalreMex\Automation\Blank.wmf")
            Exit Sub
        End If

        If My.Settings.PreviewOff Then
            ShowPreview("c:\JalreMex\Automation\Blank.wmf")
            Exit Sub
        End If

        If bJobChange Then Exit Sub

        ' A second call with the same GUID returns at once, so selecting the same part again sends
        ' nothing. The GUID is stored before the checks below, so the part also counts as
        ' previewed when those checks exit.
        If sLastPartGUID = psPartGUID Then Exit Sub
        sLastPartGUID = psPartGUID

        bFirstTVChar = False
        bFirstDVChar = False

        If dgParts.CurrentRow.Cells("PartGUID").Value Is Nothing Then Exit Sub
        If dgParts.CurrentRow.Cells("PartGUID").Value.ToString.Length = 0 Then Exit Sub
        ' Clears the displayed image before a new one is generated.
        ShowPreview(Nothing)

        'Get File extension
        strPartFileType = Path.GetExtension(strPath)

        strJobGUID = ""

        ' When bCopy is set, the job GUID comes from the first job record rather than from the
        ' form's field.
        If bCopy Then
            strJobGUID = Data.dvJobRecords(0).Item("JobGUID")
        Else
            strJobGUID = Me.strJobGUID
        End If

        ' Only SCN parts pass tagged and dynamic variables to the host before the image is made.
        If strPartFileType.ToUpper = ".SCN" Then

            ' Sends an empty dynamic-variable list with argument 1 before the new lists are sent.
            strCmd = "(MacroCatchDynamicVars """ + "" + """ 1) "
            My.Application.objAcad.AcadSendCommand(strCmd)

            strCmd = "(MacroCatchTaggedVars """ + "" + """ 1) "
            strTaggedVars = GetTaggedVars(strPath, dgParts.CurrentRow.Cells("PartGUID").Value)
            Dim arrVars() As String = strTaggedVars.Split(",")
            strDynVars = GetDynamicVars(strJobGUID)
            Dim arrDVar() As String = strDynVars.Split(",")
            Dim intTVLen As Integer
            Dim intDVLen As Integer
            intTVLen = arrVars.GetLength(0)
            intDVLen = arrDVar.GetLength(0)

            Dim blFirstTaggedVarCall As Boolean = True
            Dim blFirstDynamicVarCall As Boolean = True

            Dim intX As Integer
            Dim sList As String = ""
            Dim sDVList As String = ""

            Dim intPartTVCurLen As Integer
            Dim intPartTVNextLen As Integer

            Dim intPartDVCurLen As Integer
            Dim intPartDVNextLen As Integer

            ' Items are joined with commas and sent when the list is at most 128 characters and
            ' the list length plus the next item's length reaches 128. For example, items of
            ' lengths 60, 60 and 20 give a 121-character list at the second item, and 121 + 20 ≥
            ' 128 sends it. The third item then starts a new list that is sent after the loop. The
            ' first send ends with NIL and later ones with T. A list that grows past 128 is held
            ' until the loop ends.
            For intX = 0 To intTVLen - 1

                If intX = 0 Then
                    sList = arrVars(intX)
                Else
                    ' After a send, bFirstTVChar makes the next item start a fresh list instead of
                    ' following a leading comma.
                    If bFirstTVChar Then
                        sList = arrVars(intX)
                        bFirstTVChar = False
                    Else
                        sList = sList + "," + arrVars(intX)
                    End If
                End If

                intPartTVCurLen = sList.Length

                intPartTVNextLen = 0
                If intX < intTVLen - 1 Then
                    intPartTVNextLen = arrVars(intX + 1).Length
                End If

                If intPartTVCurLen <= 128 And (intPartTVCurLen + intPartTVNextLen) >= 128 Then

                    If blFirstTaggedVarCall Then
                        strCmd = "(MacroCatchTaggedVars """ + sList + """ NIL) "
                    Else
                        strCmd = "(MacroCatchTaggedVars """ + sList + """ T) "
                    End If

                    bFirstTVChar = True
                    blFirstTaggedVarCall = False
                    My.Application.objAcad.AcadSendCommand(strCmd)
                    sList = ""
                End If

            Next

            ' Sends whatever is left after the last chunk; if no chunk was sent, this is the first
            ' call and ends with nil.
            If sList.Length > 0 Then
                If blFirstTaggedVarCall Then
                    strCmd = "(MacroCatchTaggedVars """ + sList + """ nil) "
                    blFirstTaggedVarCall = False
                Else
                    strCmd = "(MacroCatchTaggedVars """ + sList + """ T) "
                End If
                My.Application.objAcad.AcadSendCommand(strCmd)
            End If

            ' Dynamic variables are chunked and sent in the same way, with bFirstDVChar and
            ' blFirstDynamicVarCall in the roles of the tagged-variable flags.
            For intX = 0 To intDVLen - 1

                If intX = 0 Then
                    sDVList = arrDVar(intX)
                Else
                    If bFirstDVChar Then
                        sDVList = arrDVar(intX)
                        bFirstDVChar = False
                    Else
                        sDVList = sDVList + "," + arrDVar(intX)
                    End If
                End If

                intPartDVCurLen = sDVList.Length

                intPartDVNextLen = 0
                If intX < intDVLen - 1 Then
                    intPartDVNextLen = arrDVar(intX + 1).Length
                End If

                If intPartDVCurLen <= 128 And (intPartDVCurLen + intPartDVNextLen) >= 128 Then

                    If blFirstDynamicVarCall Then
                        strCmd = "(MacroCatchDynamicVars """ + sDVList + """ NIL) "
                    Else
                        strCmd = "(MacroCatchDynamicVars """ + sDVList + """ T) "
                    End If

                    blFirstDynamicVarCall = False

                    bFirstDVChar = True
                    My.Application.objAcad.AcadSendCommand(strCmd)
                    sDVList = ""
                End If

            Next

            ' Sends the remaining dynamic variables, ending with nil if this is the first
            ' dynamic-variable call.
            If sDVList.Length > 0 Then
                If blFirstDynamicVarCall Then
                    strCmd = "(MacroCatchDynamicVars """ + sDVList + """ nil) "
                    blFirstDynamicVarCall = False
                Else
                    strCmd = "(MacroCatchDynamicVars """ + sDVList + """ T) "
                End If
                My.Application.objAcad.AcadSendCommand(strCmd)
            End If
        End If

        ' Backslashes are replaced so the path holds none inside the quoted string of the command.
        Dim strTranslatedPath As String = strPath.Replace("\", "/")

        strCmd = "(ZalrelioImageMaker """ & strTranslatedPath & """ T) "
        My.Application.objAcad.AcadSendCommand(strCmd)

        swPreviewWait = New Stopwatch
        blWaitForPreview = False

        swPreviewWait.Start()

        ' Polls USERI3 until it reads 1 or 2500 ms pass. DoEvents keeps the form responding while
        ' it waits, which also lets other event handlers run during the wait.
        Do While swPreviewWait.ElapsedMilliseconds < 2500 And blWaitForPreview = False
            intUserI3 = My.Application.objAcad.GetVar("USERI3")
            If intUserI3 = 1 Then
                ShowPreview("c:\zalrelio_work\rcimimage.wmf")
                blWaitForPreview = True
            End If

            Application.DoEvents()
        Loop
        swPreviewWait.Stop()

        ' If USERI3 never reaches 1 within the time limit, the blank image is shown instead.
        If blWaitForPreview = False Then
            ShowPreview("c:\JalreMex\Automation\Blank.wmf")
        End If

        ' The host is hidden after every preview attempt that gets this far, whether or not an
        ' image was shown.
        My.Application.objAcad.HideACAD()
    End Sub

End Class
