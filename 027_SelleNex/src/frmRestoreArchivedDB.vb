''' <summary>
''' Lets the user pick a database from the zip archives in a fixed folder and returns its path to
''' the caller. ShowMe opens the form modally, and on load LoadDates lists each archive's date,
''' newest first. Selecting a date extracts that archive into a folder beside it and lists the MDB
''' parts found there, keeping each part's full path as the item's second subitem. Restoring by
''' button, menu or double-click asks for confirmation, stores that path in strDatabase and closes
''' the form, so ShowMe returns it; any other way of closing leaves it empty.
''' </summary>
Public Class frmRestoreArchivedDB

    ''' <summary>
    ''' Result of ShowMe: the full path of the chosen extracted database, or empty when no restore
    ''' was confirmed.
    ''' </summary>
    Private strDatabase As String

    Public Function ShowMe() As String

        ' ShowDialog blocks until the form closes, so strDatabase is read only after the user has
        ' finished.
        ShowDialog()

        Return strDatabase

    End Function

    Private Sub frmRestoreArchivedDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Cleared on each load so that a choice from an earlier run is never returned.
        strDatabase = ""

        LoadDates()

    End Sub

    Private Sub LoadDates()
        ' Purpose: This will look for all zip files in the c:\ZALRELIOArchive folder and load their dates in the listview
        ' Parameters: None
        ' Returns: Nothing
        ' Assumptions: Files each have a date as text from position 24 up to the decimal which represents yyyy-mm-dd
        ' Effects: Does not modify the value of any parameter.
        ' ReturnValue: Nothing 

        Dim strFileName As String
        Dim dtrNewRow As DataRow

        Dim dt As New DataTable

        On Error GoTo LoadDates_ErrorHandler

        ' Typed as DateTime so the view sorts by date rather than by text; assigning the text
        ' converts it, and a name that does not parse raises an error that goes to the handler
        ' before anything is listed.
        dt.Columns.Add("ArchivedDate", GetType(DateTime))
        dt.Columns.Add("Path", GetType(String))

        strFileName = Dir("C:\ZALRELIOArchive\*.zip")

        If strFileName = "" Then
            Exit Sub
        End If

        While strFileName <> ""

            dtrNewRow = dt.NewRow

            ' Mid is 1-based, so characters from position 24 onward are kept: a name with a
            ' 23-character prefix followed by yyyy-mm-dd.zip yields yyyy-mm-dd.zip, which the next
            ' two steps turn into yyyy/mm/dd.
            Dim strFileDate As String = Mid(strFileName, 24)
            strFileDate = Replace(strFileDate, ".zip", "")
            strFileDate = Replace(strFileDate, "-", "/")
            dtrNewRow("ArchivedDate") = strFileDate
            dtrNewRow("Path") = strFileName

            dt.Rows.Add(dtrNewRow)

            ' Dir with no argument continues the earlier pattern search and returns an empty
            ' string when no files remain, which ends the loop.
            strFileName = Dir()

        End While

        Dim dv As New DataView(dt)
        ' Descending order puts the most recent archive at the top of the list.
        dv.Sort = "ArchivedDate Desc"

        Dim intCT As Integer
        For intCT = 0 To dv.Count - 1
            lvDates.Items.Add(dv(intCT).Item("ArchivedDate"))
            ' Index intCT addresses the item just added only while lvDates held no items before
            ' this loop.
            lvDates.Items(intCT).SubItems.Add(dv(intCT).Item("Path"))
        Next intCT

        Exit Sub
LoadDates_ErrorHandler:
        MessageBox.Show(Err.Description)
        Exit Sub
    End Sub

    Private Sub lvDates_ItemSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvDates.ItemSelectionChanged
        ' Purpose: Show archived databases if any, for the selected date
        ' Parameters: Item selected
        ' Returns: Nothing
        ' ReturnValue: Nothing 

        Dim colZipParts As Collection
        Dim objZipPart As Object

        On Error GoTo lvDates_ItemSelectionChanged_ErrorHandler

        ' ItemSelectionChanged also fires when an item is deselected; with nothing selected, the
        ' database list is left as it was.
        If lvDates.SelectedItems.Count > 0 Then
            lvDatabases.Items.Clear()
            ' The parts are the files of the selected date's archive, unpacked beside it into a
            ' folder of the archive's name; FileName is each file's full path.
            Dim sArchive As String = "C:\ZALRELIOArchive\" & lvDates.SelectedItems(0).SubItems(1).Text
            ' The target folder is the archive path without its extension, so each date unpacks
            ' into a folder beside its own archive.
            Dim sFolder As String = Replace(sArchive, ".zip", "")
            Dim objZip As New rcZip.ZipFile(sArchive, False, True)
            objZip.ExtractAll(sFolder)
            objZip.Close()
            colZipParts = New Collection
            ' The folder is walked recursively, so files left there by an earlier extraction are
            ' listed as well.
            For Each sFile As String In System.IO.Directory.GetFiles(sFolder, "*", System.IO.SearchOption.AllDirectories)
                ' Rebuilds each path from sFolder plus the remainder, with forward slashes turned
                ' into backslashes; the anonymous object is read late-bound below through
                ' objZipPart As Object.
                colZipParts.Add(New With {.FileName = sFolder & Replace(Mid(sFile, Len(sFolder) + 1), "/", "\")})
            Next
            For Each objZipPart In colZipParts
                If UCase(Utilities.GetPartType(objZipPart.FileName)) = "MDB" Then
                    lvDatabases.Items.Add(Utilities.GetPartNameFromPath(objZipPart.FileName))

                    ' The second subitem keeps the full path, which RestoreDatabase hands back to
                    ' the caller.
                    lvDatabases.Items.Item(lvDatabases.Items.Count - 1).SubItems.Add(objZipPart.FileName)
                End If
            Next objZipPart
        End If

        Exit Sub
lvDates_ItemSelectionChanged_ErrorHandler:
        MessageBox.Show(Err.Description)
        Exit Sub
    End Sub

    Private Sub lvDatabases_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvDatabases.DoubleClick
        RestoreDatabase()

    End Sub
    Private Sub RestoreDatabase()
        ' Purpose: Restore selected database and close
        ' Parameters: None
        ' Returns: Nothing
        ' ReturnValue: Nothing 

        Dim ResultDialog As DialogResult

        Try

            ' The prompt wording is chosen by language; every language other than Chinese gets the
            ' English text.
            If (modStartUp.Data.Defaults.LanguageId) = LanguageCode.English Then
                ResultDialog = MessageBox.Show("Are you sure you want to restore " & _
                                               Me.lvDatabases.SelectedItems(0).Text & "?", _
                                               MSGBOX_CAPTION, _
                                               MessageBoxButtons.YesNo, _
                                               MessageBoxIcon.Question)
            ElseIf (modStartUp.Data.Defaults.LanguageId) = LanguageCode.Chinese Then
                ' Chinese Version
                ResultDialog = MessageBox.Show("是你是一定的你想要恢复 " & _
                                               Me.lvDatabases.SelectedItems(0).Text & _
                                               "？", _
                                               MSGBOX_CAPTION, _
                                               MessageBoxButtons.YesNo, _
                                               MessageBoxIcon.Question)
            Else
                ResultDialog = MessageBox.Show("Are you sure you want to restore " & _
                                               Me.lvDatabases.SelectedItems(0).Text & _
                                               "?", _
                                               MSGBOX_CAPTION, _
                                               MessageBoxButtons.YesNo, _
                                               MessageBoxIcon.Question)
            End If

        Catch ex As Exception
            ' Reached when SelectedItems(0) throws because no database is selected; strDatabase is
            ' left unchanged in that case.
            MessageBox.Show("Verify a date and a database are selected prior to clicking Restore", _
                            MSGBOX_CAPTION, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
            Exit Sub
        End Try

        Try
            ' Only a Yes answer records the path and closes the form; No leaves it open for
            ' another choice.
            If ResultDialog = DialogResult.Yes Then
                strDatabase = Me.lvDatabases.SelectedItems(0).SubItems(1).Text
                Me.Close()
            End If

        Catch ex As Exception
            MessageBox.Show("An error occurred while restoring the database." & vbCrLf & vbCrLf & "Please try again.", _
                            MSGBOX_CAPTION, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
        RestoreDatabase()

    End Sub

    Private Sub cmnu_RestoreDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnu_RestoreDatabase.Click
        RestoreDatabase()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing here leaves strDatabase empty, so ShowMe returns an empty string.
        Me.Close()

    End Sub
End Class
