' Modal picker that browses local folders and lets the user choose one or more Access database
' (.mdb) files, returning their full paths. ShowMe shows the form and, after it closes, builds the
' result from the current folder in cboLocalDrives and the chosen name in txtFileName or the
' selected list rows. LoaddgLocalDrawings redraws lvLocalDrawings from the folder held in
' cboLocalDrives: subfolders first, then the matching files from a cached DataTable sorted by the
' last clicked column. Every navigation handler changes that folder text and then calls it. The
' handlers that confirm a choice set bOK before closing, which is what ShowMe checks, while Cancel
' closes without it.
Imports System.IO

Public Class frmFileOpen
    Dim bOK As Boolean
    Dim strFileType As String
    ''' <summary>
    ''' Sort direction per sortable column, True meaning ascending: index 0 is Name, 1 Size, 2 Type,
    ''' 3 Date, which is the list column minus one for columns 2 to 4. Only indexes 0 to 3 are used.
    ''' </summary>
    Dim arListViewSort(4) As Boolean
    ''' <summary>
    ''' List column last clicked, which LoaddgLocalDrawings uses to choose the sort key; it stays 0
    ''' (Name) until a header is clicked.
    ''' </summary>
    Dim byteColumnClicked As Byte = 0
    ''' <summary>
    ''' When False, the next LoaddgLocalDrawings call reuses dt and dvFiles instead of rereading the
    ''' folder; that call sets it back to True, so the skip lasts for one redraw only.
    ''' </summary>
    Dim bRefreshDataTable As Boolean
    ''' <summary>
    ''' dt holds the current folder's files and dvFiles sorts them; both survive between redraws so
    ''' a header click can re-sort without touching the disk.
    ''' </summary>
    Dim dt As DataTable
    Dim dvFiles As DataView

    Private Sub frmFileOpen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bRefreshDataTable = True

        ' Start sorted by name ascending.
        arListViewSort(0) = True
        arListViewSort(1) = False
        arListViewSort(2) = False
        arListViewSort(3) = False

        ' The folder text is kept ending in a backslash: drive names carry one and navigation
        ' appends one, and ShowMe joins it directly to a file name.
        cboLocalDrives.Text = "C:\"
        For x = 0 To My.Computer.FileSystem.Drives.Count - 1
            cboLocalDrives.Items.Add(My.Computer.FileSystem.Drives(x).Name)
        Next x

        cboFileTypes.Items.Add("Microsoft Access Files (*.mdb)")

        cboFileTypes.SelectedIndex = 0
        txtFileName.Text = ""

        strFileType = "All"
        LoaddgLocalDrawings()
        LoadButtonDescriptions()
    End Sub

    ''' <summary>
    ''' Shows the form modally and returns the chosen path, e.g. C:\Data\ plus Parts.mdb gives
    ''' C:\Data\Parts.mdb. Closing without confirming returns an empty string; confirming with no
    ''' file picked leaves txtFileName empty, so the folder path alone is returned.
    ''' </summary>
    Public Function ShowMe(bMultiSelect As Boolean) As String
        lvLocalDrawings.MultiSelect = bMultiSelect

        Me.ShowDialog()

        If bOK Then
            ShowMe = cboLocalDrives.Text & txtFileName.Text
            ' With several files selected, each one's path is returned, separated by "|", a
            ' character no Windows file name holds.
            Dim sFiles = From itm In lvLocalDrawings.SelectedItems.Cast(Of ListViewItem)() Where itm.SubItems(1).Text = "File" Select cboLocalDrives.Text & itm.Text
            If sFiles.Count > 1 Then ShowMe = String.Join("|", sFiles)
        Else
            ShowMe = ""
        End If
    End Function

    Private Sub tsbGoToParentFolder_Click(sender As System.Object, e As System.EventArgs) Handles tsbGoToParentFolder.Click
        Dim Pieces() As String
        Dim NumberOfSlashes As Integer
        Dim i As Integer

        Cursor.Current = Cursors.WaitCursor

        ' Counts backslashes to know how many path pieces to keep. Example: C:\Data\Sub\ has three
        ' and ends in a backslash, so 3 - 2 = 1 and pieces 0 and 1 rebuild C:\Data\; C:\Data\Sub
        ' gives 2 - 1 = 1 and the same result.
        For i = 1 To Len(cboLocalDrives.Text)
            If Mid(cboLocalDrives.Text, i, 1) = "\" Then
                NumberOfSlashes = NumberOfSlashes + 1
            End If
        Next i

        Pieces = Split(cboLocalDrives.Text, "\")

        Select Case NumberOfSlashes
            ' A drive root such as C:\ has one backslash and stays where it is.
            Case 1
                cboLocalDrives.Text = Pieces(0) & "\"
            Case Else
                If Strings.Right(cboLocalDrives.Text, 1) = "\" Then
                    NumberOfSlashes = NumberOfSlashes - 2
                Else
                    NumberOfSlashes = NumberOfSlashes - 1
                End If

                cboLocalDrives.Text = ""
                For i = 0 To NumberOfSlashes
                    cboLocalDrives.Text = cboLocalDrives.Text & Pieces(i) & "\"
                Next i
        End Select

        ' Reload for the new folder and drop the file name chosen in the old one.
        LoaddgLocalDrawings()
        txtFileName.Text = ""
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub LoaddgLocalDrawings()
        Dim sFileName As String
        Dim sSearchPath As String
        Dim sFileNameToDisplay As String
        Dim idxFiles As Integer

        Try
            With lvLocalDrawings
                ' Columns are rebuilt on every redraw. The zero-width HiddenType column holds
                ' Folder or File for each row, which the click, Enter and Ctrl+A handlers and
                ' ShowMe read through SubItems(1).
                .Items.Clear()
                .View = View.Details
                .Columns.Clear()
                .Columns.Add("Name", 180, HorizontalAlignment.Left)
                .Columns.Add("HiddenType", 0, HorizontalAlignment.Left)
                .Columns.Add("Size", 50, HorizontalAlignment.Left)
                .Columns.Add("Type", 45, HorizontalAlignment.Left)
                .Columns.Add("DateModified", 120, HorizontalAlignment.Left)

                ' Subfolders are listed first and unsorted; only the file rows below follow the
                ' chosen sort.
                For Each MyDirectories In My.Computer.FileSystem.GetDirectories(cboLocalDrives.Text)
                    sSearchPath = MyDirectories
                    If cboLocalDrives.Text = "C:\" Then
                        ' The name is found case-insensitively: removing the upper-cased folder
                        ' prefix gives the name's length, and that many characters are then taken
                        ' from the original path to keep its casing. Example: C:\Program Files
                        ' loses C:\ to leave 13 characters, so Program Files is shown.
                        MyDirectories = MyDirectories.ToUpper.Replace(cboLocalDrives.Text.ToUpper, "")
                        sSearchPath = Strings.Right(sSearchPath, MyDirectories.Length)
                        .Items.Add(sSearchPath, 1)
                    Else
                        If Strings.Right(cboLocalDrives.Text, 1) = "\" Then
                            MyDirectories = MyDirectories.ToUpper.Replace(cboLocalDrives.Text.ToUpper, "")
                            sSearchPath = Strings.Right(sSearchPath, MyDirectories.Length)
                            .Items.Add(sSearchPath, 1)
                        Else
                            ' Without a trailing backslash in the folder text, the separator is
                            ' removed along with the prefix.
                            MyDirectories = MyDirectories.ToUpper.Replace(cboLocalDrives.Text.ToUpper & "\", "")
                            sSearchPath = Strings.Right(sSearchPath, MyDirectories.Length)
                            .Items.Add(sSearchPath, 1)
                        End If
                    End If
                    .Items(.Items.Count - 1).SubItems.Add("Folder")
                Next

                ' Rebuild the table from disk except straight after a header click, which only
                ' re-sorts the cached rows.
                If bRefreshDataTable Then
                    dt = New DataTable
                    dvFiles = New DataView
                    dt.TableName = "Files"
                    dt.Columns.Add("FileName", GetType(String))
                    dt.Columns.Add("Size", GetType(Int32))
                    dt.Columns.Add("Type", GetType(String))
                    dt.Columns.Add("Date", GetType(Date))

                    For Each MyFiles In My.Computer.FileSystem.GetFiles(cboLocalDrives.Text)
                        dt.Rows.Add()
                        If Strings.Right(cboLocalDrives.Text, 1) = "\" Then
                            sFileNameToDisplay = MyFiles
                            sFileName = MyFiles.ToUpper.Replace(cboLocalDrives.Text.ToUpper, "")
                            sFileNameToDisplay = Strings.Right(sFileNameToDisplay, sFileName.Length)
                            dt.Rows(dt.Rows.Count - 1)("FileName") = sFileNameToDisplay
                        Else
                            sFileNameToDisplay = MyFiles
                            sFileName = MyFiles.ToUpper.Replace(cboLocalDrives.Text.ToUpper & "\", "")
                            sFileNameToDisplay = Strings.Right(sFileNameToDisplay, sFileName.Length)
                            dt.Rows(dt.Rows.Count - 1)("FileName") = sFileNameToDisplay
                        End If
                        ' Size in KB as bytes divided by 1000 and rounded by CInt, e.g. 1,600
                        ' bytes shows as 2.
                        dt.Rows(dt.Rows.Count - 1)("Size") = CInt(My.Computer.FileSystem.GetFileInfo(MyFiles).Length / 1000)
                        ' Extension without its dot, e.g. MDB or mdb; the filter below compares it
                        ' upper-cased.
                        dt.Rows(dt.Rows.Count - 1)("Type") = Path.GetExtension(MyFiles).Replace(".", "")
                        dt.Rows(dt.Rows.Count - 1)("Date") = My.Computer.FileSystem.GetFileInfo(MyFiles).LastWriteTime
                    Next
                    dvFiles.Table = dt
                End If
                bRefreshDataTable = True

                ' Choose the DataView sort from the last clicked column and its direction flag; a
                ' click on the hidden column 1 matches no branch and leaves the previous sort in
                ' place.
                If byteColumnClicked = 0 Then
                    If arListViewSort(0) Then
                        dvFiles.Sort = "FileName ASC"
                    Else
                        dvFiles.Sort = "FileName DESC"
                    End If
                ElseIf byteColumnClicked = 2 Then
                    If arListViewSort(1) Then
                        dvFiles.Sort = "Size ASC"
                    Else
                        dvFiles.Sort = "Size DESC"
                    End If
                ElseIf byteColumnClicked = 3 Then
                    If arListViewSort(2) Then
                        dvFiles.Sort = "Type ASC"
                    Else
                        dvFiles.Sort = "Type DESC"
                    End If
                ElseIf byteColumnClicked = 4 Then
                    If arListViewSort(3) Then
                        dvFiles.Sort = "Date ASC"
                    Else
                        dvFiles.Sort = "Date DESC"
                    End If
                End If

                ' Only files whose extension is MDB in any case are listed, with image 4 and
                ' subitems File, size in KB, type and date, in that order to match the columns.
                For idxFiles = 0 To dvFiles.Count - 1
                    If strFileType = "All" Then
                        Dim sType As String = CStr(dvFiles(idxFiles)("Type"))
                        Select Case sType.ToUpper
                            Case "MDB"
                                If cboLocalDrives.Text = "C:\" Then
                                    .Items.Add(CStr(dvFiles(idxFiles)("FileName")), 4)
                                Else
                                    .Items.Add(CStr(dvFiles(idxFiles)("FileName")), 4)
                                End If
                                .Items(.Items.Count - 1).SubItems.Add("File")
                                .Items(.Items.Count - 1).SubItems.Add(dvFiles(idxFiles)("Size").ToString & " KB")
                                .Items(.Items.Count - 1).SubItems.Add(sType)
                                .Items(.Items.Count - 1).SubItems.Add(dvFiles(idxFiles)("Date").ToString)
                        End Select
                    End If
                Next
            End With
        Catch ex As Exception
            ' Any failure, such as an unreadable folder or a drive that is not ready, is shown as
            ' a message; rows added before the failure stay in the list.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub lvLocalDrawings_ColumnClick(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.ColumnClickEventArgs) _
        Handles lvLocalDrawings.ColumnClick

        Cursor.Current = Cursors.WaitCursor

        ' Re-sort the cached rows instead of rereading the folder.
        bRefreshDataTable = False

        byteColumnClicked = CByte(e.Column)

        ' The clicked column's flag flips and the others are cleared, so a newly clicked column
        ' sorts ascending first and a second click makes it descending. Example: at start Name is
        ' True, so clicking Name gives descending; clicking Size then sets index 1 to True for
        ' ascending.
        If e.Column = 0 Then
            arListViewSort(e.Column) = Not arListViewSort(e.Column)
            arListViewSort(1) = False
            arListViewSort(2) = False
            arListViewSort(3) = False
        ElseIf e.Column = 2 Then
            arListViewSort(0) = False
            arListViewSort(e.Column - 1) = Not arListViewSort(e.Column - 1)
            arListViewSort(2) = False
            arListViewSort(3) = False
        ElseIf e.Column = 3 Then
            arListViewSort(0) = False
            arListViewSort(1) = False
            arListViewSort(e.Column - 1) = Not arListViewSort(e.Column - 1)
            arListViewSort(3) = False
        ElseIf e.Column = 4 Then
            arListViewSort(0) = False
            arListViewSort(1) = False
            arListViewSort(2) = False
            arListViewSort(e.Column - 1) = Not arListViewSort(e.Column - 1)
        End If

        LoaddgLocalDrawings()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub lvLocalDrawings_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvLocalDrawings.DoubleClick
        Cursor.Current = Cursors.WaitCursor

        With lvLocalDrawings
            If .SelectedItems.Count > 0 Then
                ' Only the first selected row decides: a folder is entered by appending its name
                ' and a backslash, a file confirms the dialog.
                If .SelectedItems(0).SubItems(1).Text = "Folder" Then
                    If Mid(cboLocalDrives.Text, Len(cboLocalDrives.Text), 1) = "\" Then
                        cboLocalDrives.Text = cboLocalDrives.Text & .SelectedItems(0).Text & "\"
                    Else
                        cboLocalDrives.Text = cboLocalDrives.Text & "\" & .SelectedItems(0).Text & "\"
                    End If
                    LoaddgLocalDrawings()
                Else
                    ' ShowMe builds the path from txtFileName, which the single click on this row
                    ' has already filled.
                    bOK = True
                    Me.Close()
                End If

            End If
        End With

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub lvLocalDrawings_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvLocalDrawings.KeyUp
        ' Restore the normal cursor after keyboard movement in the list.
        If e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown _
        Or e.KeyCode = Keys.End Or e.KeyCode = Keys.Home _
        Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub lvLocalDrawings_Click(sender As Object, e As System.EventArgs) Handles lvLocalDrawings.Click
        With lvLocalDrawings
            ' A single click on a file puts its name in txtFileName; clicking a folder clears it,
            ' so confirming then returns just the folder path.
            If .SelectedItems.Count > 0 Then
                If .SelectedItems(0).SubItems(1).Text = "File" Then
                    txtFileName.Text = .SelectedItems(0).Text
                    Cursor.Current = Cursors.Default
                Else
                    txtFileName.Text = ""
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Closes without setting bOK, so ShowMe returns an empty string.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSelectPart_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectPart.Click
        ' Confirms with whatever txtFileName and the list selection hold at this point.
        bOK = True
        Me.Close()
    End Sub

    Private Sub cboFileTypes_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboFileTypes.SelectedIndexChanged
    End Sub

    Private Sub cmnuDrawings_AddParts_Click(sender As System.Object, e As System.EventArgs) Handles cmnuDrawings_AddParts.Click
        ' Same confirmation as the select button.
        bOK = True
        Me.Close()
    End Sub

    Private Sub cmnuCustomizeButtons_Click(sender As System.Object, e As System.EventArgs) Handles cmnuCustomizeButtons.Click
    End Sub

    Private Sub LoadButtonDescriptions()
    End Sub

    Private Sub cboLocalDrives_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cboLocalDrives.KeyDown
        ' Typing is blocked, so the path changes only by picking a drive or navigating, which
        ' keeps the trailing backslash ShowMe depends on.
        e.SuppressKeyPress = True
    End Sub

    Private Sub cboLocalDrives_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboLocalDrives.SelectedIndexChanged
        ' Picking a drive lists its root.
        LoaddgLocalDrawings()
    End Sub

    Private Sub lvLocalDrawings_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lvLocalDrawings.KeyDown
        ' Ctrl+A selects every file row and leaves folders as they were. txtFileName ends with the
        ' last row's name when that row is a file, which holds whenever any file is listed, since
        ' files follow folders.
        If e.KeyData = Keys.Control + Keys.A Then
            For i = 0 To lvLocalDrawings.Items.Count - 1
                If lvLocalDrawings.Items(i).SubItems(1).Text = "File" Then
                    lvLocalDrawings.Items(i).Selected = True
                    txtFileName.Text = lvLocalDrawings.Items(i).Text
                    Cursor.Current = Cursors.Default
                Else
                    txtFileName.Text = ""
                End If
            Next

        ElseIf e.KeyData = Keys.Enter Then
            ' Enter acts like a double-click, but sets txtFileName from the first selected file
            ' itself before closing.
            Cursor.Current = Cursors.WaitCursor

            With lvLocalDrawings
                If .SelectedItems.Count > 0 Then
                    If .SelectedItems(0).SubItems(1).Text = "Folder" Then
                        If Mid(cboLocalDrives.Text, Len(cboLocalDrives.Text), 1) = "\" Then
                            cboLocalDrives.Text = cboLocalDrives.Text & .SelectedItems(0).Text & "\"
                        Else
                            cboLocalDrives.Text = cboLocalDrives.Text & "\" & .SelectedItems(0).Text & "\"
                        End If
                        LoaddgLocalDrawings()
                    Else
                        txtFileName.Text = .SelectedItems(0).Text
                        bOK = True
                        Me.Close()
                    End If
                End If
            End With

            Cursor.Current = Cursors.Default
        End If
    End Sub
End Class
