' Helpers for the unpack form that check existing database entries, map packed entries to files in
' the extraction folder, keep the grid and packing list in step, and extract startup drawings and
' NC variable files. The existence checks search dbData's lists by description, code or name. The
' packing list is a DataTable in dtPackingList when bXMLFormat is set, otherwise the ADO recordset
' rsPackingList, so PackingListIndex, TempFolderIndex and bXMLFormat must describe the current
' package before any helper runs. Each extractor copies matching files to a fixed folder under
' dbData.SysDef.RcimLoc and then removes their rows from the packing list. Exceptions are logged
' through objExceptHandle and swallowed, so callers get the type's default result.
Imports System.IO
Imports rc_wcf_RemoteCommAPI
Imports rcNewDataLayer

Partial Public Class frmUnpack
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid of packing-list entries addressed by column index: SetAsRecordSet writes columns 1 and
    ''' 2, and SetExtract writes column 4, which must match the Extract value stored in the packing
    ''' list.
    ''' </summary>
    Friend WithEvents dgPAG As System.Windows.Forms.DataGridView

#Region " Inits "

    ''' <summary>
    ''' Returns True if a material matches by description; otherwise it tries the code. On an
    ''' exception the function returns False, the Boolean default, so a lookup failure looks the
    ''' same as "not found".
    ''' </summary>
    Private Function DoesMaterialExist(ByVal psMatDesc As String, ByVal psMatCode As String) As Boolean
        Try
            If dbData.Material_Function_DoesExist_By_MatDesc(psMatDesc) Then
                Return True
            Else
                DoesMaterialExist = False
                If dbData.Material_Function_DoesExist_By_Code(psMatCode) Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError _
            (objExceptHandle.ReportErrorToGlobalHandler _
            (ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Shows the replace dialog for the given item and returns its choice, also keeping it in the
    ''' form-level nItemReplace. If anything throws, the result is 0, the Short default.
    ''' </summary>
    Private Function ReplaceMaterial(ByVal psItemName) As Short
        Try
            Dim frmRepAll = New frmReplaceAll
            frmRepAll.FileName = psItemName
            nItemReplace = frmRepAll.ShowMe()
            Return nItemReplace
        Catch ex As Exception
            objExceptHandle.ReportAndLogError _
                (objExceptHandle.ReportErrorToGlobalHandler _
                (ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Function

    ''' <summary>
    ''' Creates each folder level in turn by taking the prefix up to every backslash, since nStart
    ''' stays 1. For "C:\A\B\" it checks "C:\", then "C:\A\", then "C:\A\B\". Text after the last
    ''' backslash is never created, so callers must end the path with "\".
    ''' </summary>
    Private Sub CreateNewFolder(ByVal psFolderName As String)
        Try

            Dim nLen As Short
            nLen = Len(psFolderName)

            Dim nStart As Short = 1
            Dim nPos As Short = 1
            For nPos = 1 To nLen
                If Mid(psFolderName, nPos, 1) = "\" Then
                    If Not My.Computer.FileSystem.DirectoryExists(Mid(psFolderName, nStart, nPos)) Then
                        My.Computer.FileSystem.CreateDirectory(Mid(psFolderName, nStart, nPos))
                    End If
                End If
            Next

        Catch ex As Exception
            objExceptHandle.ReportAndLogError _
                (objExceptHandle.ReportErrorToGlobalHandler _
                (ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' Appending "" turns a Nothing LayerName into an empty string so the comparison does not
    ''' throw.
    ''' </summary>
    Private Function DoesOutsideLayerExist(psName As String) As Boolean
        Dim bFound As Boolean = False
        Try
            bFound = False
            ' Matches on LayerName exactly. An exception is logged and reported as not
            ' found.
            If dbData.Entity_List_OutsideLayers.ToList().Find(Function(p) p.LayerName & "" = psName) IsNot Nothing Then bFound = True
        Catch ex As Exception
            objExceptHandle.ReportAndLogError _
                (objExceptHandle.ReportErrorToGlobalHandler _
                (ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return bFound
    End Function

    Private Function DoesIncLayerExist(psName As String) As Boolean
        Dim bFound As Boolean = False
        Try
            bFound = False
            ' Included layers are matched by LayerName. An exception is logged and reported
            ' as not found.
            If dbData.Entity_List_IncludeLayer.ToList().Find(Function(p) p.LayerName & "" = psName) IsNot Nothing Then bFound = True
        Catch ex As Exception
            objExceptHandle.ReportAndLogError _
                (objExceptHandle.ReportErrorToGlobalHandler _
                (ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return bFound
    End Function

    Private Function DoesExcLayerExist(psName As String) As Boolean
        Dim bFound As Boolean = False
        Try
            bFound = False
            ' Excluded layers are matched by LayerName. An exception is logged and reported
            ' as not found.
            If dbData.Entity_List_ExcludeLayers.ToList().Find(Function(p) p.LayerName & "" = psName) IsNot Nothing Then bFound = True
        Catch ex As Exception
            objExceptHandle.ReportAndLogError _
                (objExceptHandle.ReportErrorToGlobalHandler _
                (ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return bFound
    End Function

    ''' <summary>
    ''' Matches on FormatName only. The format spec is not compared.
    ''' </summary>
    Private Function DoesWizFormatExist(psName As String, psFormatSpec As String) As Boolean
        ' Unlike the layer checks, a match also writes psFormatSpec onto the found WizFormat
        ' object. This changes the caller's data, not just the answer.
        Dim bFound As Boolean = False
        Try
            bFound = False
            Dim oFormat As WizFormat = Nothing
            ' Find returns the first WizFormat whose FormatName equals psName, or Nothing when
            ' none does.
            oFormat = dbData.Entity_List_WizFormats.ToList().Find(Function(p) p.FormatName & "" = psName)
            If oFormat IsNot Nothing Then
                oFormat.FormatSpec = psFormatSpec
                bFound = True
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError _
                (objExceptHandle.ReportErrorToGlobalHandler _
                (ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
        Return bFound
    End Function

    Private Sub MakeItemReadOnly(ByVal nindex As Integer)
    End Sub

    ''' <summary>
    ''' Maps a packed entry to its file in the current temp folder. It drops the first two
    ''' characters (for example a drive prefix) and appends the rest to the root. With root "D:\Tmp"
    ''' and entry "C:\Jobs\a.dwg" the result is "D:\Tmp\Jobs\a.dwg".
    ''' </summary>
    Private Function GetPackageSourcePath(ByVal psEntry As String) As String
        Try
            Dim sRoot As String = sTempFolder(TempFolderIndex)
            ' Builds the root with exactly one trailing backslash and forward slashes made
            ' backslashes. The prefix test then cannot match a sibling such as "D:\Tmp2".
            Dim sBase As String = Path.GetFullPath(sRoot & "\").Replace("/", "\").TrimEnd("\"c) & "\"
            Dim sFull As String = Path.GetFullPath(sRoot & Mid(psEntry, 3))
            ' Only a full path that resolves inside the root is returned, so entries whose ".."
            ' segments climb out are rejected.
            If sFull.Replace("/", "\").StartsWith(sBase, StringComparison.OrdinalIgnoreCase) Then Return sFull
        Catch ex As Exception
        End Try
        ' An empty result, from rejection or an exception, makes FileExists report False. The
        ' extractors then treat the file as missing and show their message.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Keeps grid cell and packing list in step. In the XML case pPackingListIndex picks the row.
    ''' In the recordset case the value goes to the current record, so the caller must position
    ''' rsPackingList first, and pPackingListIndex is not used.
    ''' </summary>
    Private Sub SetExtract(ByVal nindex As Integer, ByVal pPackingListIndex As Integer, ByVal val As Boolean)
        Try
            dgPAG(4, nindex).Value = val
            If bXMLFormat Then
                dtPackingList(PackingListIndex).Rows(pPackingListIndex).Item("Extract") = val
            Else
                rsPackingList.Fields("Extract").Value = val
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError _
            (objExceptHandle.ReportErrorToGlobalHandler _
            (ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' Marks an entry as database records in both the grid and the packing list. The recordset
    ''' case, as in SetExtract, writes to whichever record is current.
    ''' </summary>
    Private Sub SetAsRecordSet(ByVal nindex As Integer, ByVal pPackingListIndex As Integer)
        Try
            dgPAG(1, nindex).Value = "Database Records"
            dgPAG(2, nindex).Value = "Database Records"
            If bXMLFormat Then
                dtPackingList(PackingListIndex).Rows(pPackingListIndex).Item("RecordSet") = True
            Else
                rsPackingList.Fields("RecordSet").Value = True
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError _
            (objExceptHandle.ReportErrorToGlobalHandler _
            (ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' Cleared first so the flag stays False when no startup drawing is extracted or an exception
    ''' stops the work.
    ''' </summary>
    Private Sub LoadStartupDrawings()
        importDefaults.StartupDrawing = False
        Try
            Dim sql As String
            Dim sFileName As String
            If bXMLFormat Then
                ' Holds the packing-list table of the current package; rows are removed from it
                ' directly while it is walked.
                Dim dtPag = dtPackingList(PackingListIndex)
                sql = "'SS'"
                lblMaterialProgress.Visible = True
                lblMaterialProgress.Text = "Loading Startup Drawings"
                pbProgressBar.Visible = True
                ' The bar is sized to all rows and advanced once per row, matched or not, so it
                ' fills exactly once.
                pbProgressBar.Maximum = dtPag.Rows.Count
                ' Lets the label and progress bar repaint before the copy loop blocks the UI
                ' thread.
                Application.DoEvents()

                ' Walks backwards because RemoveAt shifts later rows down. Removing row 3 of rows
                ' 0..4 leaves rows 0..2, which are still to be visited, at their indexes.
                For I As Integer = dtPag.Rows.Count - 1 To 0 Step -1
                    ' A row qualifies only with FileType "SS" and an Extract value that CheckNull
                    ' turns into True. VB's And evaluates both sides.
                    If dtPag.Rows(I).Item("FileType") = "SS" And objCommonSettings.CheckNull(dtPag.Rows(I).Item("Extract"), clsGlobalEnums.nVarType.nBoolean, Nothing) Then
                        importDefaults.StartupDrawing = True
                        sFileName = Path.GetFileName(dtPag.Rows(I).Item(1))
                        If My.Computer.FileSystem.DirectoryExists(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\Startup\") Then
                            ' The source comes from GetPackageSourcePath, so an entry that maps
                            ' outside the temp folder counts as missing. The copy overwrites any
                            ' file of the same name in the Startup folder.
                            If My.Computer.FileSystem.FileExists(GetPackageSourcePath(dtPag.Rows(I).Item(1))) Then
                                My.Computer.FileSystem.CopyFile(GetPackageSourcePath(dtPag.Rows(I).Item(1)), dbData.SysDef.RcimLoc & "\Automation\PackAndGo\Startup\" & sFileName, True)
                            Else
                                MessageBox.Show("Startup Drawing " & Path.GetFileName(dtPag.Rows(I).Item(1)) & " is missing from the pag.  This job will not be complete." & vbCrLf & vbCrLf & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            ' When the target folder is absent it is created first; otherwise this
                            ' branch repeats the copy-or-warn step above.
                            My.Computer.FileSystem.CreateDirectory(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\Startup\")
                            If My.Computer.FileSystem.FileExists(GetPackageSourcePath(dtPag.Rows(I).Item(1))) Then
                                My.Computer.FileSystem.CopyFile(GetPackageSourcePath(dtPag.Rows(I).Item(1)), dbData.SysDef.RcimLoc & "\Automation\PackAndGo\Startup\" & sFileName, True)
                            Else
                                MessageBox.Show("Startup Drawing " & Path.GetFileName(dtPag.Rows(I).Item(1)) & " is missing from the pag.  This job will not be complete." & vbCrLf & vbCrLf & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                        ' Each matching row is removed whether the copy succeeded or only the
                        ' warning was shown, so it leaves the packing list either way.
                        dtPag.Rows.RemoveAt(I)
                    End If
                    pbProgressBar.Increment(1)
                Next I
                ' Resets the bar after the loop without hiding it or the label.
                pbProgressBar.Value = 0
            Else
                With rsPackingList

                    'apply filter
                    sql = "'SS'"
                    ' The filter limits the recordset to extractable "SS" records, so the loop
                    ' visits only those.
                    .Filter = "FileType=" & sql & " and Extract=True"

                    If .RecordCount > 0 Then .MoveFirst()
                    Do While (.EOF = False)
                        ' Deleting under a filter can empty the filtered view, so the loop stops
                        ' as soon as RecordCount reaches 0 rather than relying on EOF alone.
                        If .RecordCount = 0 Then
                            Exit Do
                        End If
                        sFileName = Path.GetFileName(.Fields(1).Value)
                        If My.Computer.FileSystem.DirectoryExists(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\Startup\") Then
                            If My.Computer.FileSystem.FileExists(GetPackageSourcePath(.Fields(1).Value)) Then
                                My.Computer.FileSystem.CopyFile(GetPackageSourcePath(.Fields(1).Value), dbData.SysDef.RcimLoc & "\Automation\PackAndGo\Startup\" & sFileName, True)
                            Else
                                MessageBox.Show("Startup Drawing " & Path.GetFileName(.Fields(1).Value) & " is missing from the pag.  This job will not be complete." & vbCrLf & vbCrLf & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            My.Computer.FileSystem.CreateDirectory(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\Startup\")
                            If My.Computer.FileSystem.FileExists(GetPackageSourcePath(.Fields(1).Value)) Then
                                My.Computer.FileSystem.CopyFile(GetPackageSourcePath(.Fields(1).Value), dbData.SysDef.RcimLoc & "\Automation\PackAndGo\Startup\" & sFileName, True)
                            Else
                                MessageBox.Show("Startup Drawing " & Path.GetFileName(.Fields(1).Value) & " is missing from the pag.  This job will not be complete." & vbCrLf & vbCrLf & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                        ' Deletes the current record after its copy attempt, and MoveNext then
                        ' steps to the next filtered record.
                        .Delete(ADODB.AffectEnum.adAffectCurrent)
                        .MoveNext()
                    Loop
                    ' Clears the filter so later code sees all remaining records again.
                    .Filter = ""
                End With
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError _
            (objExceptHandle.ReportErrorToGlobalHandler _
            (ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    ''' <summary>
    ''' Cleared first so the flag reports False unless at least one NC variable file is extracted in
    ''' the XML branch.
    ''' </summary>
    Private Sub LoadNCVarFile()
        importDefaults.NCVarFile = False
        Try
            Dim sql As String 'string used to store criteria for delete
            Dim sFileName As String
            If bXMLFormat Then
                ' Same backwards walk as the startup drawings, for rows with FileType "VR".
                Dim dtPag = dtPackingList(PackingListIndex)
                sql = "'VR'"
                lblMaterialProgress.Visible = True
                lblMaterialProgress.Text = "Loading NC Variable File"
                pbProgressBar.Visible = True
                pbProgressBar.Maximum = dtPag.Rows.Count
                Application.DoEvents()

                For I As Integer = dtPag.Rows.Count - 1 To 0 Step -1
                    If dtPag.Rows(I).Item("FileType") = "VR" And objCommonSettings.CheckNull(dtPag.Rows(I).Item("Extract"), clsGlobalEnums.nVarType.nBoolean, Nothing) Then
                        importDefaults.NCVarFile = True
                        sFileName = Path.GetFileName(dtPag.Rows(I).Item(1))
                        If My.Computer.FileSystem.DirectoryExists(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\NCVarFile\") Then
                            ' In the XML branch the source is found by file name alone in a fixed
                            ' config subfolder of the temp folder, not through
                            ' GetPackageSourcePath. The entry's stored directory is therefore
                            ' ignored here.
                            If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & "\Router-SELTEVIA\config\" & sFileName) Then
                                My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & "\Router-SELTEVIA\config\" & sFileName, dbData.SysDef.RcimLoc & "\Automation\PackAndGo\NCVarFile\" & sFileName, True)
                            Else
                                MessageBox.Show("NCVarFile " & Path.GetFileName(dtPag.Rows(I).Item(1)) & " is missing from the pag.  This job will not be complete." & vbCrLf & vbCrLf & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            ' Creates the NCVarFile target folder when absent, then repeats the
                            ' same copy-or-warn step.
                            My.Computer.FileSystem.CreateDirectory(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\NCVarFile\")
                            If My.Computer.FileSystem.FileExists(sTempFolder(TempFolderIndex) & "\Router-SELTEVIA\config\" & sFileName) Then
                                My.Computer.FileSystem.CopyFile(sTempFolder(TempFolderIndex) & "\Router-SELTEVIA\config\" & sFileName, dbData.SysDef.RcimLoc & "\Automation\PackAndGo\NCVarFile\" & sFileName, True)
                            Else
                                MessageBox.Show("NCVarFile " & Path.GetFileName(dtPag.Rows(I).Item(1)) & " is missing from the pag.  This job will not be complete." & vbCrLf & vbCrLf & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                        ' The row is removed even when the file was missing, matching the
                        ' startup-drawing handling.
                        dtPag.Rows.RemoveAt(I)
                    End If
                    pbProgressBar.Increment(1)
                Next I
                pbProgressBar.Value = 0
            Else
                With rsPackingList

                    'apply filter
                    sql = "'VR'"
                    ' In the recordset branch the source is resolved with GetPackageSourcePath,
                    ' unlike the XML branch, so the two formats can look in different places.
                    .Filter = "FileType=" & sql & " and Extract=True"

                    If .RecordCount > 0 Then .MoveFirst()
                    Do While (.EOF = False)
                        If .RecordCount = 0 Then
                            Exit Do
                        End If
                        sFileName = Path.GetFileName(.Fields(1).Value)
                        If My.Computer.FileSystem.DirectoryExists(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\NCVarFile\") Then
                            If My.Computer.FileSystem.FileExists(GetPackageSourcePath(.Fields(1).Value)) Then
                                My.Computer.FileSystem.CopyFile(GetPackageSourcePath(.Fields(1).Value), dbData.SysDef.RcimLoc & "\Automation\PackAndGo\NCVarFile\" & sFileName, True)
                            Else
                                MessageBox.Show("NCVarFile " & Path.GetFileName(.Fields(1).Value) & " is missing from the pag.  This job will not be complete." & vbCrLf & vbCrLf & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            My.Computer.FileSystem.CreateDirectory(dbData.SysDef.RcimLoc & "\Automation\PackAndGo\NCVarFile\")
                            If My.Computer.FileSystem.FileExists(GetPackageSourcePath(.Fields(1).Value)) Then
                                My.Computer.FileSystem.CopyFile(GetPackageSourcePath(.Fields(1).Value), dbData.SysDef.RcimLoc & "\Automation\PackAndGo\NCVarFile\" & sFileName, True)
                            Else
                                MessageBox.Show("NCVarFile " & Path.GetFileName(.Fields(1).Value) & " is missing from the pag.  This job will not be complete." & vbCrLf & vbCrLf & "A new Pack and Go file is needed.  The person creating the Pack and Go should confirm all files exist and are available to them.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                        ' Delete and MoveNext work as in LoadStartupDrawings, and the RecordCount
                        ' check above ends the loop once the filtered view is empty.
                        .Delete(ADODB.AffectEnum.adAffectCurrent)
                        .MoveNext()
                    Loop
                    ' Clearing the filter restores the full recordset for later callers.
                    .Filter = ""
                End With
            End If
        Catch ex As Exception
            objExceptHandle.ReportAndLogError _
            (objExceptHandle.ReportErrorToGlobalHandler _
            (ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

#End Region

End Class
