' Lets the user browse local folders and pick one or more drawing or macro files, which ShowMe
' returns to the caller once the modal form closes. LoaddgLocalDrawings does the main work. Each
' navigation, filter and sort handler first updates the path box, strFileType or the sort fields,
' then calls it to rebuild the list. Folders are listed first, followed by files from a DataTable
' view that is sorted and filtered by type. The hidden second column marks each row as Folder or
' File, and the click, key and selection handlers test that marker. Picking a single file asks the
' CAD application, through objAcad, for a preview image, and accepting a file sets bOK before
' closing.
Imports System.IO

Public Class frmFileOpen
    ''' <summary>
    ''' Set to True only by the accept paths (double-click or Enter on a file, the select button,
    ''' the context menu); ShowMe reads it to choose between returning the selection and returning
    ''' Nothing.
    ''' </summary>
    Dim bOK As Boolean
    ''' <summary>
    ''' Filter code, one of "All", "DWG", "DXF", "SCN" or "MJF", compared against the Type value of
    ''' each file row when the list is built.
    ''' </summary>
    Dim strFileType As String
    ''' <summary>
    ''' Ascending flags for the sortable columns. Indices 0 to 3 stand for list columns 0, 2, 3 and
    ''' 4, because column 1 is the hidden Folder/File marker.
    ''' </summary>
    Dim arListViewSort(4) As Boolean
    ''' <summary>
    ''' Index of the last clicked list column. It starts at 0, so the first load sorts by file name.
    ''' </summary>
    Dim byteColumnClicked As Byte = 0
    ''' <summary>
    ''' When False, LoaddgLocalDrawings reuses the existing file table instead of rescanning the
    ''' folder. Only a column click clears it, and each load sets it back to True.
    ''' </summary>
    Dim bRefreshDataTable As Boolean
    Dim dt As DataTable
    Dim dvFiles As DataView

    Private Sub frmFileOpen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bRefreshDataTable = True
        arListViewSort(0) = True
        arListViewSort(1) = False
        arListViewSort(2) = False
        arListViewSort(3) = False

        Dim i As Integer
        For i = 0 To My.Computer.FileSystem.Drives.Count - 1
            Me.cboLocalDrives.Items.Add(My.Computer.FileSystem.Drives(i).Name)
        Next
        With Me.cboFileTypes.Items
            .Add("All Router-SELTEVIA Files (*.scn, *.dwg, *.dxf, *.mjf)")
            .Add("AutoCAD Drawings (*.dwg)")
            .Add("DXF Drawings (*.dxf)")
            .Add("Router-SELTEVIA Macros (*.scn)")
            .Add("Macro Collection Files (*.mjf)")
        End With
        ' The saved path is a VB registry setting, and in this class only SelectPart writes it.
        ' With none saved, the form opens on a fixed work folder with the all-types filter.
        ' Otherwise it restores that path and the filter index kept in Data.Defaults.
        If GetSetting("Mac2Code", "Paths", "LastSelectedPartPath", "") = "" Then
            Me.cboLocalDrives.Text = "C:\rseltevia_work"
            Me.cboFileTypes.Text = "All Router-SELTEVIA Files (*.scn, *.dwg, *.dxf, *.mjf)"
        Else
            Me.cboLocalDrives.Text = GetSetting("Mac2Code", "Paths", "LastSelectedPartPath", "")
            Me.cboFileTypes.SelectedIndex = Data.Defaults.AddPart_LastType
        End If

        Me.txtFileName.Text = ""
        Me.strFileType = "All"
        LoadButtonDescriptions()

    End Sub
    ''' <summary>
    ''' Shows the form modally, so the code below runs only after the form closes. It returns the
    ''' list's selected items if the user accepted, or Nothing after Cancel or closing the window.
    ''' bMultiSelect decides whether more than one file can be picked.
    ''' </summary>
    Public Function ShowMe(ByVal bMultiSelect As Boolean) As ListView.SelectedListViewItemCollection
        lvLocalDrawings.MultiSelect = bMultiSelect

        Me.ShowDialog()
        If bOK Then
            Return lvLocalDrawings.SelectedItems
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Moves the path up one folder by counting backslashes and rebuilding the path from the split
    ''' pieces. It then reloads the list and clears the file name box.
    ''' </summary>
    Private Sub tsbGoToParentFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbGoToParentFolder.Click
        Dim i As Integer
        Dim iSlashCount As Integer
        Dim asFolderNames() As String

        Cursor.Current = Cursors.WaitCursor
        For i = 1 To Len(cboLocalDrives.Text)
            If Mid(cboLocalDrives.Text, i, 1) = "\" Then
                iSlashCount += 1
            End If
        Next
        asFolderNames = Split(cboLocalDrives.Text, "\")

        'Handle case where drive is just C:\
        If iSlashCount = 1 Then
            ' A path with one backslash is a drive root such as "C:\" or "C:\Work". Both lead to
            ' the drive root, "C:\".
            cboLocalDrives.Text = asFolderNames(0) & "\"
        Else
            'Handle case where last char is a \ -- cut off 2 folder names instead of 1
            If Microsoft.VisualBasic.Right(cboLocalDrives.Text, 1) = "\" Then
                ' A trailing backslash leaves an empty last piece. "C:\Work\Parts\" has 3
                ' backslashes and keeps pieces 0 to 1, giving "C:\Work\". "C:\Work\Parts" has 2,
                ' also keeps 0 to 1, and gives the same result.
                iSlashCount = iSlashCount - 2
            Else
                iSlashCount = iSlashCount - 1
            End If

            cboLocalDrives.Text = ""
            ' Rejoins the kept pieces, each followed by a backslash, so the new path always ends
            ' with one.
            For i = 0 To iSlashCount
                cboLocalDrives.Text = cboLocalDrives.Text & asFolderNames(i) & "\"
            Next
        End If
        LoaddgLocalDrawings()
        txtFileName.Text = ""
        Cursor.Current = Cursors.Default


    End Sub

    ''' <summary>
    ''' Rebuilds the list for the folder in the path box. It clears the items and columns, adds
    ''' subfolders unsorted, then adds files from dvFiles in the chosen sort order and filtered by
    ''' strFileType. Every other handler that changes the folder, filter or sort ends by calling
    ''' this.
    ''' </summary>
    Private Sub LoaddgLocalDrawings()
        Dim i As Integer
        Dim strType As String
        Try
            With lvLocalDrawings
                .Items.Clear()
                .View = View.Details
                .Columns.Clear()
                .Columns.Add("Name", 180, HorizontalAlignment.Left)
                ' Zero width hides this column. It holds "Folder" or "File", and the double-click,
                ' Enter, Ctrl+A and selection handlers read SubItems(1) to tell the two apart.
                .Columns.Add("HiddenType", 0, HorizontalAlignment.Left)
                .Columns.Add("Size", 50, HorizontalAlignment.Left)
                .Columns.Add("Type", 45, HorizontalAlignment.Left)
                .Columns.Add("DateModified", 120, HorizontalAlignment.Left)
                ' The name is the last part of the full path the file system gives, cut by the
                ' shared GetPartNameFromPath: "C:\Work\Parts" shows "Parts".
                For Each folder As String In My.Computer.FileSystem.GetDirectories(cboLocalDrives.Text)
                    .Items.Add(Utilities.GetPartNameFromPath(folder), 1)
                    ' Folders get image 1 and only the marker subitem. They always appear above
                    ' the files, whatever sort is chosen.
                    .Items(.Items.Count - 1).SubItems.Add("Folder")
                Next

                ' A fresh table and view are built on every load except right after a column
                ' click. The first load always takes this branch because Load sets the flag to
                ' True, so dvFiles exists before any re-sort reuses it.
                If bRefreshDataTable Then
                    dt = New DataTable
                    dvFiles = New System.Data.DataView
                    dt.TableName = "Files"
                    dt.Columns.Add("FileName", GetType(System.String))
                    dt.Columns.Add("Size", GetType(System.Int32))
                    dt.Columns.Add("Type", GetType(System.String))
                    dt.Columns.Add("Date", GetType(System.DateTime))
                    For Each filTemp As String In My.Computer.FileSystem.GetFiles(cboLocalDrives.Text)
                        dt.Rows.Add()
                        dt.Rows(dt.Rows.Count - 1)("FileName") = Utilities.GetPartNameFromPath(filTemp)
                        ' Size is stored in units of 1000 bytes and rounded by CInt, which rounds
                        ' halves to even. For example, 12,345 bytes gives 12, 1,500 gives 2, and
                        ' 2,500 also gives 2.
                        dt.Rows(dt.Rows.Count - 1)("Size") = CInt(My.Computer.FileSystem.GetFileInfo(filTemp).Length / 1000)
                        dt.Rows(dt.Rows.Count - 1)("Type") = Utilities.GetPartType(filTemp)
                        dt.Rows(dt.Rows.Count - 1)("Date") = My.Computer.FileSystem.GetFileInfo(filTemp).LastWriteTime
                    Next
                    dvFiles.Table = dt
                End If
                ' Reset here so that only the load straight after a column click skips the folder
                ' rescan.
                bRefreshDataTable = True
                ' Maps the clicked column to a view sort using the matching flag in
                ' arListViewSort. A click on the hidden column 1 matches no branch, so the
                ' previous sort stays.
                If byteColumnClicked = 0 Then
                    If arListViewSort(0) = True Then
                        dvFiles.Sort = "FileName ASC"
                    Else
                        dvFiles.Sort = "FileName DESC"
                    End If
                ElseIf byteColumnClicked = 2 Then
                    If arListViewSort(1) = True Then
                        dvFiles.Sort = "Size ASC"
                    Else
                        dvFiles.Sort = "Size DESC"
                    End If
                ElseIf byteColumnClicked = 3 Then
                    If arListViewSort(2) = True Then
                        dvFiles.Sort = "Type ASC"
                    Else
                        dvFiles.Sort = "Type DESC"
                    End If
                ElseIf byteColumnClicked = 4 Then
                    If arListViewSort(3) = True Then
                        dvFiles.Sort = "Date ASC"
                    Else
                        dvFiles.Sort = "Date DESC"
                    End If
                End If
                ' The "All" filter shows only rows typed SCN, MJF, DWG or DXF, so files of other
                ' types never appear. Image 4 marks SCN and MJF, 2 marks DWG and 3 marks DXF.
                For i = 0 To dvFiles.Count - 1
                    If strFileType = "All" Then
                        strType = dvFiles.Item(i).Item("Type")
                        If strType = "SCN" Or strType = "MJF" Or strType = "DWG" Or strType = "DXF" Then
                            If cboLocalDrives.Text = "C:\" Then
                                If strType = "SCN" Then
                                    .Items.Add(dvFiles.Item(i).Item("FileName"), 4)
                                ElseIf strType = "MJF" Then
                                    .Items.Add(dvFiles.Item(i).Item("FileName"), 4)
                                ElseIf strType = "DWG" Then
                                    .Items.Add(dvFiles.Item(i).Item("FileName"), 2)
                                ElseIf strType = "DXF" Then
                                    .Items.Add(dvFiles.Item(i).Item("FileName"), 3)
                                End If
                            Else
                                If strType = "SCN" Then
                                    .Items.Add(dvFiles.Item(i).Item("FileName"), 4)
                                ElseIf strType = "MJF" Then
                                    .Items.Add(dvFiles.Item(i).Item("FileName"), 4)
                                ElseIf strType = "DWG" Then
                                    .Items.Add(dvFiles.Item(i).Item("FileName"), 2)
                                ElseIf strType = "DXF" Then
                                    .Items.Add(dvFiles.Item(i).Item("FileName"), 3)
                                End If
                            End If
                            ' Subitems are added in column order: the File marker, size with a KB
                            ' suffix, type, then the modified date.
                            .Items(.Items.Count - 1).SubItems.Add("File")
                            .Items(.Items.Count - 1).SubItems.Add(dvFiles.Item(i).Item("Size").ToString & " KB")
                            .Items(.Items.Count - 1).SubItems.Add(strType)
                            .Items(.Items.Count - 1).SubItems.Add(dvFiles.Item(i).Item("Date").ToString)

                        End If
                    ElseIf strFileType = "DWG" Then
                        If dvFiles.Item(i).Item("Type") = "DWG" Then
                            If cboLocalDrives.Text = "C:\" Then
                                .Items.Add(dvFiles.Item(i).Item("FileName"), 2)
                            Else
                                .Items.Add(dvFiles.Item(i).Item("FileName"), 2)
                            End If
                            .Items(.Items.Count - 1).SubItems.Add("File")
                            .Items(.Items.Count - 1).SubItems.Add(dvFiles.Item(i).Item("Size").ToString & " KB")
                            ' In the single-type branches the Type column shows the filter code,
                            ' which equals the row's own type because of the test above.
                            .Items(.Items.Count - 1).SubItems.Add(strFileType)
                            .Items(.Items.Count - 1).SubItems.Add(dvFiles.Item(i).Item("Date").ToString)
                        End If
                    ElseIf strFileType = "DXF" Then
                        If dvFiles.Item(i).Item("Type") = "DXF" Then
                            If cboLocalDrives.Text = "C:\" Then
                                .Items.Add(dvFiles.Item(i).Item("FileName"), 3)
                            Else
                                .Items.Add(dvFiles.Item(i).Item("FileName"), 3)
                            End If
                            .Items(.Items.Count - 1).SubItems.Add("File")
                            .Items(.Items.Count - 1).SubItems.Add(dvFiles.Item(i).Item("Size").ToString & " KB")
                            .Items(.Items.Count - 1).SubItems.Add(strFileType)
                            .Items(.Items.Count - 1).SubItems.Add(dvFiles.Item(i).Item("Date").ToString)
                        End If
                    ElseIf strFileType = "SCN" Then
                        If dvFiles.Item(i).Item("Type") = "SCN" Then
                            If cboLocalDrives.Text = "C:\" Then
                                .Items.Add(dvFiles.Item(i).Item("FileName"), 4)
                            Else
                                .Items.Add(dvFiles.Item(i).Item("FileName"), 4)
                            End If
                            .Items(.Items.Count - 1).SubItems.Add("File")
                            .Items(.Items.Count - 1).SubItems.Add(dvFiles.Item(i).Item("Size").ToString & " KB")
                            .Items(.Items.Count - 1).SubItems.Add(strFileType)
                            .Items(.Items.Count - 1).SubItems.Add(dvFiles.Item(i).Item("Date").ToString)
                        End If
                    ElseIf strFileType = "MJF" Then
                        If dvFiles.Item(i).Item("Type") = "MJF" Then
                            If cboLocalDrives.Text = "C:\" Then
                                .Items.Add(dvFiles.Item(i).Item("FileName"), 4)
                            Else
                                .Items.Add(dvFiles.Item(i).Item("FileName"), 4)
                            End If
                            .Items(.Items.Count - 1).SubItems.Add("File")
                            .Items(.Items.Count - 1).SubItems.Add(dvFiles.Item(i).Item("Size").ToString & " KB")
                            .Items(.Items.Count - 1).SubItems.Add(strFileType)
                            .Items(.Items.Count - 1).SubItems.Add(dvFiles.Item(i).Item("Date").ToString)
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            ' Any error, such as a folder that no longer exists, is only reported. The list keeps
            ' whatever rows were added before the failure.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Re-sorts without rescanning the folder. It toggles the flag of the clicked column and clears
    ''' the others, so a newly clicked column sorts ascending and a second click turns it
    ''' descending. For example, Size starts False, the first click makes it True (Size ASC) and the
    ''' next makes it False (Size DESC). Name starts True, so clicking it first gives DESC.
    ''' </summary>
    Private Sub lvLocalDrawings_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvLocalDrawings.ColumnClick
        Cursor.Current = Cursors.WaitCursor
        bRefreshDataTable = False
        byteColumnClicked = e.Column

        If e.Column = 0 Then
            arListViewSort(e.Column) = Not (arListViewSort(e.Column))
            arListViewSort(1) = False
            arListViewSort(2) = False
            arListViewSort(3) = False

        ElseIf e.Column = 2 Then
            arListViewSort(0) = False
            arListViewSort(e.Column - 1) = Not (arListViewSort(e.Column - 1))
            arListViewSort(2) = False
            arListViewSort(3) = False
        ElseIf e.Column = 3 Then
            arListViewSort(0) = False
            arListViewSort(1) = False
            arListViewSort(e.Column - 1) = Not (arListViewSort(e.Column - 1))
            arListViewSort(3) = False
        ElseIf e.Column = 4 Then
            arListViewSort(0) = False
            arListViewSort(1) = False
            arListViewSort(2) = False
            arListViewSort(e.Column - 1) = Not (arListViewSort(e.Column - 1))

        End If
        LoaddgLocalDrawings()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opening a folder appends its name to the path, adding a separator only when the path lacks
    ''' one, then reloads. Opening a file accepts the dialog. SelectedItems(0) assumes that the
    ''' double-click landed on a selected row.
    ''' </summary>
    Private Sub lvLocalDrawings_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvLocalDrawings.DoubleClick
        Cursor.Current = Cursors.WaitCursor
        With lvLocalDrawings
            If .SelectedItems(0).SubItems.Item(1).Text = "Folder" Then
                If Microsoft.VisualBasic.Mid(cboLocalDrives.Text, Microsoft.VisualBasic.Len(cboLocalDrives.Text), 1) = "\" Then
                    cboLocalDrives.Text = cboLocalDrives.Text & .SelectedItems(0).Text & "\"
                Else
                    cboLocalDrives.Text = cboLocalDrives.Text & "\" & .SelectedItems(0).Text & "\"
                End If
                LoaddgLocalDrawings()
            Else
                ' Records the folder and filter index in Data.Defaults, unlike SelectPart, which
                ' saves the folder to the registry setting that Load reads.
                Data.Defaults.AddPart_LastPath = cboLocalDrives.Text
                Data.Defaults.AddPart_LastType = cboFileTypes.SelectedIndex
                bOK = True
                Me.Close()
            End If
        End With
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub lvLocalDrawings_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvLocalDrawings.KeyUp
        ' The item a keyboard move lands on is previewed by the selection handler.
        If (e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.End Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down) AndAlso Me.lvLocalDrawings.SelectedItems.Count > 0 Then
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub lvLocalDrawings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvLocalDrawings.Click

    End Sub
    ''' <summary>
    ''' Shows a preview for one file by sending a command to the CAD application and waiting for it
    ''' to report that an image is ready. With more than one item selected, no preview is shown.
    ''' </summary>
    Private Sub PreviewDrawing(ByVal strPath As String)
        If Me.lvLocalDrawings.SelectedItems.Count > 1 Then
            Exit Sub
        End If

        ' Clears the old image first so a stale preview never stays up while the new one is
        ' produced.
        PictureBox1.ImageLocation = Nothing
        If My.Settings.PreviewOff Then
            PictureBox1.ImageLocation = "c:\Router-SELTEVIA\Automation\Blank.wmf"
            Exit Sub
        End If
        ' Backslashes become forward slashes because a backslash starts an escape sequence inside
        ' an AutoLISP string.
        strPath = strPath.Replace("\", "/")
        Dim ImageX As String = "(RcimImageMaker " & """" & strPath & """" & " T" & ") "

        Dim Finished As Boolean

        'Need to clear out vars to make sure old previews aren't used.
        '2 lisp calls are used because autocad will not allow all vars
        ' be chaged in one lisp call
        Dim strlisp As String = "(MacroCatchDynamicVars """" 1) "
        My.Application.objAcad.AcadSendCommand(strlisp)
        strlisp = "(MacroCatchTaggedVars """" 1) "
        My.Application.objAcad.AcadSendCommand(strlisp)
        My.Application.objAcad.HideACAD()
        My.Application.objAcad.AcadSendCommand(ImageX)
        My.Application.objAcad.HideACAD()
        Dim s As New Stopwatch
        Finished = False
        s.Start()
        ' Polls the USERI3 system variable for up to 2,500 ms, waiting for it to read 1 before
        ' loading the image file. DoEvents keeps the form responsive, so other handlers can run
        ' during the wait.
        While s.ElapsedMilliseconds < 2500 And Finished = False
            If My.Application.objAcad.GetVar("USERI3") = 1 Then
                PictureBox1.ImageLocation = "c:\rseltevia_work\rcimimage.wmf"
                Finished = True
            End If
            Application.DoEvents()
        End While
        s.Stop()

        ' After a timeout, a blank image replaces the cleared preview.
        If Finished = False Then
            PictureBox1.ImageLocation = "c:\Router-SELTEVIA\Blank.wmf"
        End If


    End Sub
    Private Sub lvLocalDrawings_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

    End Sub

    Private Sub lvLocalDrawings_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    ''' <summary>
    ''' Each of the six user buttons jumps to the "path" column of one row of Data.dvUserButtons:
    ''' button 1 uses row 0 and button 6 uses row 5. The path is read at click time, so edits made
    ''' in the customize dialog take effect at once.
    ''' </summary>
    Private Sub tsbtn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtn1.Click
        Cursor.Current = Cursors.WaitCursor
        cboLocalDrives.Text = Data.dvUserButtons.Item(0).Item("path")
        LoaddgLocalDrawings()
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub tsbtn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtn2.Click
        Cursor.Current = Cursors.WaitCursor
        cboLocalDrives.Text = Data.dvUserButtons.Item(1).Item("path")
        LoaddgLocalDrawings()
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub tsbtn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtn3.Click
        Cursor.Current = Cursors.WaitCursor
        cboLocalDrives.Text = Data.dvUserButtons.Item(2).Item("path")
        LoaddgLocalDrawings()
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub tsbtn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtn4.Click
        Cursor.Current = Cursors.WaitCursor
        cboLocalDrives.Text = Data.dvUserButtons.Item(3).Item("path")
        LoaddgLocalDrawings()
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub tsbtn5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtn5.Click
        Cursor.Current = Cursors.WaitCursor



        cboLocalDrives.Text = Data.dvUserButtons.Item(4).Item("path")

        LoaddgLocalDrawings()
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub tsbtn6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtn6.Click
        Cursor.Current = Cursors.WaitCursor
        cboLocalDrives.Text = Data.dvUserButtons.Item(5).Item("path")
        LoaddgLocalDrawings()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Closes without setting bOK, so ShowMe returns Nothing.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()

    End Sub
    ''' <summary>
    ''' Accept path for the select button. It saves the current folder to the registry setting read
    ''' on the next Load, keeps the filter index, and marks the dialog accepted.
    ''' </summary>
    Private Sub SelectPart()
        SaveSetting("Mac2Code", "Paths", "LastSelectedPartPath", cboLocalDrives.Text)
        Data.Defaults.AddPart_LastType = cboFileTypes.SelectedIndex
        bOK = True
        Me.Close()
    End Sub
    Private Sub btnSelectPart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectPart.Click
        SelectPart()
    End Sub

    ''' <summary>
    ''' Maps the display text back to a filter code. The text must match a string added in Load
    ''' exactly, otherwise strFileType keeps its old value. The list is then rebuilt and the file
    ''' name cleared.
    ''' </summary>
    Private Sub cboFileTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFileTypes.SelectedIndexChanged
        If cboFileTypes.Text = "All Router-SELTEVIA Files (*.scn, *.dwg, *.dxf, *.mjf)" Then
            strFileType = "All"
        ElseIf cboFileTypes.Text = "AutoCAD Drawings (*.dwg)" Then
            strFileType = "DWG"
        ElseIf cboFileTypes.Text = "DXF Drawings (*.dxf)" Then
            strFileType = "DXF"
        ElseIf cboFileTypes.Text = "Macro Collection Files (*.mjf)" Then
            strFileType = "MJF"
        ElseIf cboFileTypes.Text = "Router-SELTEVIA Macros (*.scn)" Then
            strFileType = "SCN"
        End If
        LoaddgLocalDrawings()
        txtFileName.Text = ""
    End Sub

    ''' <summary>
    ''' Accepts the current selection from the context menu without storing the folder or the
    ''' filter.
    ''' </summary>
    Private Sub cmnuDrawings_AddParts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDrawings_AddParts.Click
        bOK = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs the button editor modally, then refreshes the six button captions. The paths need no
    ''' refresh because the click handlers read them when clicked.
    ''' </summary>
    Private Sub cmnuCustomizeButtons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuCustomizeButtons.Click
        Dim frm As New frmUserButtons

        frm.ShowDialog()
        frm.Dispose()


        LoadButtonDescriptions()

    End Sub

    ''' <summary>
    ''' Needs at least six rows in Data.dvUserButtons, and the row order fixes which button gets
    ''' which caption.
    ''' </summary>
    Private Sub LoadButtonDescriptions()
        With Data.dvUserButtons
            tsbtn1.Text = .Item(0).Item("Description")
            tsbtn2.Text = .Item(1).Item("Description")
            tsbtn3.Text = .Item(2).Item("Description")
            tsbtn4.Text = .Item(3).Item("Description")
            tsbtn5.Text = .Item(4).Item("Description")
            tsbtn6.Text = .Item(5).Item("Description")
        End With
    End Sub

    Private Sub cboLocalDrives_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboLocalDrives.KeyDown
        ' Suppressing every key press keeps the path from being typed. It changes only through the
        ' drive list, folder navigation or the user buttons.
        e.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' Picking a drive from the list reloads the view for that drive's root.
    ''' </summary>
    Private Sub cboLocalDrives_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLocalDrives.SelectedIndexChanged
        LoaddgLocalDrawings()
    End Sub

    Private Sub lvLocalDrawings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvLocalDrawings.KeyDown
        Dim i As Integer
        ' Ctrl+A selects every File row and skips folders. With MultiSelect off, each new
        ' selection replaces the last, so only one row stays selected. The name box ends up
        ' showing the last file, because files follow folders; it is left empty when the folder
        ' holds no files.
        If e.KeyData = (Keys.A Or Keys.Control) Then
            For i = 0 To lvLocalDrawings.Items.Count - 1
                If lvLocalDrawings.Items.Item(i).SubItems.Item(1).Text = "File" Then
                    lvLocalDrawings.Items.Item(i).Selected = True
                    txtFileName.Text = lvLocalDrawings.Items.Item(i).Text
                    Cursor.Current = Cursors.Default
                Else
                    txtFileName.Text = ""
                End If
            Next
        ElseIf e.KeyData = (Keys.Enter) AndAlso lvLocalDrawings.SelectedItems.Count > 0 Then
            ' Enter works like a double-click on the first selected row: it opens a folder or
            ' accepts a file.
            Cursor.Current = Cursors.WaitCursor
            With lvLocalDrawings
                If .SelectedItems(0).SubItems.Item(1).Text = "Folder" Then
                    If Microsoft.VisualBasic.Mid(cboLocalDrives.Text, Microsoft.VisualBasic.Len(cboLocalDrives.Text), 1) = "\" Then
                        cboLocalDrives.Text = cboLocalDrives.Text & .SelectedItems(0).Text & "\"
                    Else
                        cboLocalDrives.Text = cboLocalDrives.Text & "\" & .SelectedItems(0).Text & "\"
                    End If
                    LoaddgLocalDrawings()
                Else
                    Data.Defaults.AddPart_LastPath = cboLocalDrives.Text
                    Data.Defaults.AddPart_LastType = cboFileTypes.SelectedIndex
                    bOK = True
                    Me.Close()
                End If
            End With
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    Private Sub cmdShowAutoCAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        My.Application.objAcad.ShowACAD()
    End Sub

    Private Sub cmdShowAutoCAD_DefaultItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Runs on both selection and deselection and looks only at the first selected item. A file
    ''' shows its name and triggers a preview, which can block for up to 2.5 seconds. A folder
    ''' clears the name box.
    ''' </summary>
    Private Sub lvLocalDrawings_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvLocalDrawings.ItemSelectionChanged
        If lvLocalDrawings.SelectedItems.Count > 0 Then
            If lvLocalDrawings.SelectedItems.Item(0).SubItems.Item(1).Text = "File" Then
                txtFileName.Text = lvLocalDrawings.SelectedItems.Item(0).Text
                ' Joins folder and file name with exactly one backslash. For example, "C:\Work"
                ' and "a.dwg" give "C:\Work\a.dwg", and so do "C:\Work\" and "a.dwg".
                If Microsoft.VisualBasic.Right(cboLocalDrives.Text.Trim, 1) = "\" Then
                    PreviewDrawing(Trim(cboLocalDrives.Text) & lvLocalDrawings.SelectedItems.Item(0).Text)
                Else
                    PreviewDrawing(Trim(cboLocalDrives.Text) & "\" & lvLocalDrawings.SelectedItems.Item(0).Text)

                End If
                Cursor.Current = Cursors.Default
            Else
                txtFileName.Text = ""
            End If

        End If
    End Sub
End Class
