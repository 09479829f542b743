Imports System.IO
Imports rcNewDataLayer
Imports rcNewDataLayer.clsReturnValueBase
Imports rc_wcf_RemoteCommAPI

Partial Public Class frmUnpack
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds a detached copy of the first table read from the current wizard-format XML file; it is
    ''' overwritten for each file, so it only reflects the last file processed.
    ''' </summary>
    Private dtWizFormats As DataTable
    ''' <summary>
    ''' Recordset reopened from each extracted wizard-format file in the recordset path and closed
    ''' in the Finally block before moving to the next packing-list entry.
    ''' </summary>
    Private rsWizFormats As ADODB.Recordset

    Friend WithEvents CurrentPath As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Imports wizard formats from extracted pack files into the database, inserting only formats
    ''' whose name and spec pair is not already present. bXMLFormat chooses between the DataTable
    ''' packing list and the ADODB recordset packing list. Each processed entry is removed so later
    ''' passes over the list do not see it. Any exception ends the whole import and is passed to the
    ''' global handler.
    ''' </summary>
    Private Sub LoadWizFormats()

        Dim icnt As Integer
        Dim Row As Integer
        Dim strFileName As String
        Dim strFileType As String
        Dim Apos As Char = "'"c

        ' Set before any row is examined, so the flag is on even when the list has no
        ' wizard-format entries.
        importDefaults.ImportWizards = True

        Try

            If bXMLFormat = True Then
                'New Code
                'go down list of rows and remove them as processed
                With dtPackingList(PackingListIndex)

                    strFileType = Apos + "IW" + Apos

                    lblMaterialProgress.Visible = True
                    lblMaterialProgress.Text = "Loading WizFormats"
                    pbProgressBar.Visible = True
                    ' Maximum is the full row count, not just wizard rows, because the bar is
                    ' incremented once for every row visited.
                    pbProgressBar.Maximum = .Rows.Count

                    Application.DoEvents()

                    ' Walks backward so RemoveAt(icnt) only shifts rows already visited; with 5
                    ' rows, removing index 3 leaves indexes 0 to 2 untouched for the remaining
                    ' iterations.
                    For icnt = (.Rows.Count - 1) To 0 Step -1

                        ' Extract goes through CheckNull as a boolean before the test, and VB And
                        ' evaluates both sides, so Extract is read even for rows whose FileType is
                        ' not "IW".
                        If .Rows(icnt).Item("FileType") = "IW" And bsPublicVariables.objCommonSettings.CheckNull(.Rows(icnt).Item("Extract"), clsGlobalEnums.nVarType.vbBoolean) Then
                            'open file
                            importDefaults.ImportWizards = True

                            ' Mid from position 4 drops the first three characters, e.g.
                            ' "IW\Wiz.xml" becomes "Wiz.xml".
                            strFileName = Mid(.Rows(icnt).Item("FileName"), 4) 'remove filetype from front

                            'filepath
                            strFileName = (sTempFolder(TempFolderIndex) + "\" + strFileName)

                            Dim dsWizFormats As New System.Data.DataSet

                            ' When this setting is on, the .xsd beside the data file is rewritten
                            ' from the WizFormat property list before it is read, so the incoming
                            ' schema is replaced by the local one.
                            If bsPublicVariables.objCommonSettings.CleanInCommingPAGSchema = True Then

                                Dim newWizFormat As New WizFormat
                                Dim wizList As New WizFormats_List
                                Dim propList As System.Collections.Generic.List(Of clsGlobalStructures.PropertyData) = newWizFormat.ReturnPropertyList()
                                ' Replace with start 1 and no count replaces every ".xml" in the
                                ' path, not just the extension, e.g. "a.xml.xml" gives
                                ' "a.xsd.xsd"; the same name is used when reading the schema
                                ' below.
                                wizList.WriteXmlSchema(Replace(strFileName, ".xml", ".xsd", 1), propList)

                            End If

                            dsWizFormats.ReadXmlSchema(Replace(strFileName, ".xml", ".xsd", 1))
                            dsWizFormats.ReadXml(strFileName)
                            ' Only the first table of the data set is used; Copy gives a table
                            ' that no longer belongs to dsWizFormats.
                            Me.dtWizFormats = dsWizFormats.Tables(0).Copy()

                            For Row = 0 To Me.dtWizFormats.Rows.Count - 1

                                'only insert formats that don't exist yet
                                If Not DoesWizFormatExist(Me.dtWizFormats.Rows(Row).Item("FormatName"), Me.dtWizFormats.Rows(Row).Item("FormatSpec")) Then
                                    Dim newWizard As New WizFormat

                                    newWizard.FormatName = Me.dtWizFormats.Rows(Row).Item("FormatName")
                                    newWizard.FormatSpec = Me.dtWizFormats.Rows(Row).Item("FormatSpec")
                                    ' A missing MaterialFormat defaults to True. The text "true"
                                    ' or "false" in any case maps to the matching boolean. Any
                                    ' other value is converted implicitly, and text such as "yes"
                                    ' throws, which jumps to the outer Catch and stops the rest of
                                    ' the import.
                                    If IsDBNull(Me.dtWizFormats.Rows(Row).Item("MaterialFormat")) Then
                                        newWizard.MaterialFormat = True
                                    Else
                                        If Me.dtWizFormats.Rows(Row).Item("MaterialFormat").ToString.ToUpper = "TRUE" Then
                                            newWizard.MaterialFormat = True
                                        ElseIf Me.dtWizFormats.Rows(Row).Item("MaterialFormat").ToString.ToUpper = "FALSE" Then
                                            newWizard.MaterialFormat = False
                                        Else
                                            newWizard.MaterialFormat = Me.dtWizFormats.Rows(Row).Item("MaterialFormat")
                                        End If

                                    End If

                                    ' A failed insert only shows its message; the loop continues
                                    ' with the next format in the file.
                                    Dim retVal As clsReturnValueBase = bsPublicVariables.dbData.InsertNewWizFormat(newWizard)

                                    If retVal.ReturnStatus = False Then
                                        MsgBox(retVal.ReturnStatusMessage)
                                    End If

                                End If

                            Next

                            ' The entry is removed only after all its formats are handled; if an
                            ' exception occurs first, the entry stays in the packing list.
                            .Rows.RemoveAt(icnt)

                        End If

                        pbProgressBar.Increment(1)

                    Next

                    ' Resetting to zero clears the bar after the pass; it is left visible along
                    ' with the label.
                    pbProgressBar.Value = 0

                End With

            Else
                'Old Code
                With rsPackingList

                    strFileType = Apos + "IW" + Apos
                    ' ADODB filter criteria need string values quoted, hence the apostrophes
                    ' around IW.
                    .Filter = "FileType=" & strFileType & " and Extract=True"

                    ' MoveFirst is only called when the filtered set has records, since it fails
                    ' on an empty recordset.
                    If .RecordCount > 0 Then .MoveFirst()

                    Do While Not .EOF

                        ' Deleting records shrinks the filtered set, so the count is checked again
                        ' on each pass.
                        If .RecordCount = 0 Then Exit Do

                        strFileName = Mid(.Fields("FileName").Value, 4) 'remove filetype from front

                        'filepath
                        strFileName = (sTempFolder(TempFolderIndex) + "\" + strFileName)
                        ' Opens the extracted file as a persisted recordset; its field order is
                        ' relied on below.
                        rsWizFormats.Open(strFileName)
                        Try

                        If rsWizFormats.RecordCount > 0 Then rsWizFormats.MoveFirst()

                        Do While Not rsWizFormats.EOF

                            If rsWizFormats.RecordCount = 0 Then Exit Do

                            'check if already exists
                            If Not DoesWizFormatExist(rsWizFormats.Fields.Item(1).Value, rsWizFormats.Fields("FormatSpec").Value) Then
                                'no wizform of this name and spec exists... insert

                                Dim newWizard As New WizFormat

                                newWizard.FormatName = CStr(rsWizFormats.Fields.Item(1).Value)
                                newWizard.FormatSpec = CStr(rsWizFormats.Fields.Item(2).Value)

                                ' OrElse stops Item(3) from being read when the file has fewer
                                ' than four fields; such files get MaterialFormat True.
                                If rsWizFormats.Fields.Count < 4 OrElse IsDBNull(rsWizFormats.Fields.Item(3).Value) Then
                                    newWizard.MaterialFormat = True
                                Else
                                    newWizard.MaterialFormat = rsWizFormats.Fields.Item(3).Value
                                End If

                                Dim retVal As clsReturnValueBase = bsPublicVariables.dbData.InsertNewWizFormat(newWizard)

                                If retVal.ReturnStatus = False Then
                                    MsgBox(retVal.ReturnStatusMessage)
                                End If

                            End If

                            rsWizFormats.MoveNext()

                        Loop

                        Finally
                            ' Runs even when the inner loop throws; the exception then reaches the
                            ' outer Catch, and the current packing-list record is not deleted.
                            rsWizFormats.Close()
                        End Try
                        ' Delete removes the record from the filtered view; MoveNext then moves on
                        ' to the next matching record.
                        .Delete()

                        .MoveNext()

                    Loop

                    'always reset filter or strange things happen
                    .Filter = ""

                End With

            End If

        Catch ex As Exception

            bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodInfo.GetCurrentMethod.Name, False, ""))

        End Try

    End Sub

    ''' <summary>
    ''' Copies extracted part files (packing-list type "PF") from the temp extraction folder to the
    ''' folder in each entry's CurrentPath. The source and target depend on whether the drive letter
    ''' in column 1 exists on this machine. As in LoadWizFormats, bXMLFormat picks the DataTable
    ''' path or the ADODB recordset path. Each handled entry is removed from the packing list. A
    ''' missing source file only shows a message, and the loop goes on. Any exception ends the pass
    ''' and goes to the global handler.
    ''' </summary>
    Private Sub SaveDrawings()
        Dim strFileType As String

        Dim Apos As Char = "'"c

        Try

            If bXMLFormat = True Then
                'New code
                'go down list of rows and remove them as processed
                Dim dt As DataTable = dtPackingList(PackingListIndex)

                strFileType = Apos + "PF" + Apos

                For count As Integer = (dt.Rows.Count - 1) To 0 Step -1

                    If dt.Rows(count)("FileType") = "PF" And bsPublicVariables.objCommonSettings.CheckNull(dt.Rows(count)("Extract"), clsGlobalEnums.nVarType.vbBoolean) Then
                        ' VB Or evaluates both sides. When the drive named by the first character
                        ' is absent or forceImport is set, Mid(...,3) drops the first two
                        ' characters, e.g. "C:\Jobs\a.prt" becomes "\Jobs\a.prt". The shortened
                        ' value is written back into the row and used as both the delete target
                        ' and the name under the temp folder.
                        If Not basFunctions.DoesDriveExist(Mid(dt.Rows(count).Item(1), 1, 1)) Or forceImport Then 'dont use the right drive, lets use their default from their box
                            dt.Rows(count).Item(1) = Mid(dt.Rows(count).Item(1), 3)

                            ' Defaults to the stored CurrentPath; it is replaced only when that
                            ' folder is missing.
                            Dim newCurrentPath As String = dt.Rows(count).Item("CurrentPath")

                            ' A missing folder is created on the drive chosen in cboLocalDrives,
                            ' using the combo's first two characters plus CurrentPath without its
                            ' own first two, e.g. "D:" with "C:\Jobs\" gives "D:\Jobs\".
                            If Not My.Computer.FileSystem.DirectoryExists(dt.Rows(count).Item("Currentpath")) Then 'make sure folder exists before copy
                                My.Computer.FileSystem.CreateDirectory(Mid(cboLocalDrives.Text, 1, 2) & dt.Rows(count).Item("CurrentPath").ToString.Remove(0, 2))
                                newCurrentPath = Mid(cboLocalDrives.Text, 1, 2) & dt.Rows(count).Item("CurrentPath").ToString.Remove(0, 2)
                            End If

                            If My.Computer.FileSystem.FileExists(dt.Rows(count).Item(1)) Then 'delete download if it exists
                                My.Computer.FileSystem.DeleteFile(dt.Rows(count).Item(1))
                            End If

                            If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & "\" & dt.Rows(count).Item(1)) Then 'make sure file exists
                                ' The target is the folder string joined straight to the file name
                                ' with no separator, so CurrentPath must end in a backslash; True
                                ' overwrites an existing file.
                                My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & "\" & dt.Rows(count).Item(1), newCurrentPath & System.IO.Path.GetFileName(sTempFolder(TempFolderIndex) & "\" & dt.Rows(count).Item(1)), True)
                            Else
                                ' A missing source file only informs the user; the entry is still
                                ' removed below.
                                MessageBox.Show("Part " & System.IO.Path.GetFileName(dt.Rows(count).Item(1)) & " is missing from the pag.  This job will not be complete." & vbNewLine _
                                                                                                                & vbNewLine & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", "JalreMex Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If

                        Else
                            ' With the drive present and no forced import, the folder is created
                            ' at CurrentPath exactly as stored.
                            If Not My.Computer.FileSystem.DirectoryExists(dt.Rows(count).Item("Currentpath")) Then 'make sure folder exists before copy
                                My.Computer.FileSystem.CreateDirectory(dt.Rows(count).Item("CurrentPath"))
                            End If

                            If My.Computer.FileSystem.FileExists(dt.Rows(count).Item(1)) Then 'delete download if it exists
                                My.Computer.FileSystem.DeleteFile(dt.Rows(count).Item(1))
                            End If

                            ' Here Mid(...,4) drops the first three characters to form the
                            ' temp-folder name, e.g. "C:\Jobs\a.prt" becomes "Jobs\a.prt", while
                            ' the delete above uses the full value.
                            If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & "\" & Mid(dt.Rows(count).Item(1), 4)) Then 'make sure file exists
                                My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & "\" & Mid(dt.Rows(count).Item(1), 4), dt.Rows(count).Item("CurrentPath") & System.IO.Path.GetFileName(sTempFolder(TempFolderIndex) & "\" & Mid(dt.Rows(count).Item(1), 4)), True)
                            Else
                                MessageBox.Show("Part " & System.IO.Path.GetFileName(dt.Rows(count).Item(1)) & " is missing from the pag.  This job will not be complete." & vbNewLine _
                                                                                                                & vbNewLine & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", "JalreMex Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If

                        End If
                        ' Removal happens whether or not the copy succeeded; the backward loop
                        ' keeps earlier indexes valid.
                        dt.Rows.RemoveAt(count)
                    End If

                Next

            Else

                'Old Code
                With rsPackingList

                    strFileType = Apos + "PF" + Apos
                    .Filter = "FileType=" & strFileType & " and Extract=True"

                    'go down list of rows and remove them as processed
                    If .RecordCount > 0 Then .MoveFirst()

                    Do While Not .EOF

                        If .RecordCount = 0 Then Exit Do

                        ' In this path the folder is created at the stored CurrentPath before the
                        ' drive check, and both branches copy into CurrentPath, with no
                        ' substitution from cboLocalDrives.
                        If Not My.Computer.FileSystem.DirectoryExists(.Fields("Currentpath").Value) Then 'make sure folder exists before copy
                            My.Computer.FileSystem.CreateDirectory(.Fields("CurrentPath").Value)
                        End If

                        If Not basFunctions.DoesDriveExist(Mid(.Fields(1).Value, 1, 1)) Or forceImport Then 'dont use the right drive, lets use their default from their box
                            ' The shortened value is written into the recordset field, so the
                            ' delete and copy below use it.
                            .Fields(1).Value = Mid(.Fields(1).Value, 3)

                            If My.Computer.FileSystem.FileExists(.Fields(1).Value) Then 'delete download if it exists
                                My.Computer.FileSystem.DeleteFile(.Fields(1).Value)
                            End If

                            If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & "\" & .Fields(1).Value) Then 'make sure file exists
                                My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & "\" & .Fields(1).Value, .Fields("CurrentPath").Value & System.IO.Path.GetFileName(sTempFolder(TempFolderIndex) & "\" & .Fields(1).Value), True)
                            Else
                                MessageBox.Show("Part " & System.IO.Path.GetFileName(.Fields(1).Value) & " is missing from the pag.  This job will not be complete." & vbNewLine _
                                                                                                                & vbNewLine & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", "JalreMex Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If

                        Else
                            If My.Computer.FileSystem.FileExists(.Fields(1).Value) Then 'delete download if it exists
                                My.Computer.FileSystem.DeleteFile(.Fields(1).Value)
                            End If

                            If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & "\" & Mid(.Fields(1).Value, 4)) Then 'make sure file exists
                                My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & "\" & Mid(.Fields(1).Value, 4), .Fields("CurrentPath").Value & System.IO.Path.GetFileName(sTempFolder(TempFolderIndex) & "\" & Mid(.Fields(1).Value, 4)), True)
                            Else
                                MessageBox.Show("Part " & System.IO.Path.GetFileName(.Fields(1).Value) & " is missing from the pag.  This job will not be complete." & vbNewLine _
                                                                                                                & vbNewLine & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", "JalreMex Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If

                        End If

                        ' Delete and MoveNext run after either branch, so each filtered record is
                        ' handled once.
                        .Delete()
                        .MoveNext()

                    Loop

                    'always reset filter or strange things happen
                    .Filter = ""
                End With

            End If


        Catch ex As Exception

            bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodInfo.GetCurrentMethod.Name, False, ""))


        End Try

    End Sub

    ''' <summary>
    ''' Returns the part of psString up to and including the last backslash, e.g. "C:\Jobs\a.prt"
    ''' gives "C:\Jobs\", or "" when there is no backslash. The scan runs from the right, so the
    ''' first match found is the last backslash. The counters are Short, so a string longer than
    ''' 32767 characters throws. The handler then reports it and the function returns Nothing.
    ''' </summary>
    Public Function GetPath(ByVal psString As String) As String

        Dim nCntr As Short
        Dim nPos As Short


        Try
            'Loop from right to left to find position of first backslash
            For nCntr = Len(psString) To 1 Step -1

                If Mid(psString, nCntr, 1) = "\" Then
                    nPos = nCntr
                    Exit For
                End If

            Next nCntr

            If nPos > 0 Then
                GetPath = Mid(psString, 1, nPos)
            Else
                GetPath = ""
            End If

        Catch ex As Exception

            bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodInfo.GetCurrentMethod.Name, False, ""))

        End Try

    End Function

    ''' <summary>
    ''' Maps an old job GUID to its replacement using JobGUIDList.GenStrings, where column "String"
    ''' holds the old value and "String1" the new one. The loop does not stop at a match, so with
    ''' duplicate old values the last match wins; with no match the result is Nothing.
    ''' </summary>
    Private Function GetNewJobGUID(ByVal psOldGUID As String) As String
        Dim icounter As Integer
        Dim sOldGUID As String
        Dim sNewGUID As String

        Try
            For icounter = 0 To JobGUIDList.GenStrings.Rows.Count - 1

                sOldGUID = JobGUIDList.GenStrings.Rows(icounter).Item("String")
                sNewGUID = JobGUIDList.GenStrings.Rows(icounter).Item("String1")

                If sOldGUID = psOldGUID Then
                    GetNewJobGUID = sNewGUID
                End If

            Next icounter

        Catch ex As Exception

            bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodInfo.GetCurrentMethod.Name, False, ""))

        End Try

    End Function

    ''' <summary>
    ''' Maps an old part GUID using PartGUIDList.GenStrings, with the same column layout as the job
    ''' lookup. It stops at the first match, and with no match or an empty table it returns Nothing.
    ''' </summary>
    Private Function GetNewPartGUID(ByVal psOldGUID As String) As String
        Dim i As Integer

        Try
            For i = 0 To PartGUIDList.GenStrings.Rows.Count - 1

                If PartGUIDList.GenStrings.Rows(i).Item("String") = psOldGUID Then
                    GetNewPartGUID = PartGUIDList.GenStrings.Rows(i).Item("String1")
                    Exit For
                End If

            Next i
        Catch ex As Exception

            bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", Reflection.MethodInfo.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodInfo.GetCurrentMethod.Name, False, ""))

        End Try
    End Function

End Class
