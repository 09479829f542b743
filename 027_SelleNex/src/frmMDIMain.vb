''' <summary>
''' Hosts the application's MDI parent window. On load it creates a frmMainExpert child docked to
''' fill the client area and keeps it in newFrmMain, which the CAD button and the closing handler
''' later use, so Load must run before either of them. Toolbar buttons open further child forms, and
''' menu handlers arrange or close the children. The touch-and-cut path asks frmFileOpen for a
''' selection, builds a full path from the chosen drive and file name, rejects SCN files, and passes
''' job defaults to frmTouchAndCut, reporting any exception through ErrorWrapper.
''' </summary>
Public Class frmMDIMain

    Private Sub frmMDIMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Disposes the expert child form that Load created and stored in the shared field.
        newFrmMain.Dispose()
    End Sub

    Private Sub frmMDIMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Any failure while setting the title is caught and ignored, so loading continues.
            Me.Text = "Router-SELTEVIA Automation Suite 2012"
        Catch ex As Exception

        End Try

        ' Stored in the shared field so that tsbCAD_Click and FormClosing act on this same
        ' instance.
        newFrmMain = New frmMainExpert

        newFrmMain.MdiParent = Me
        ' Fill docking makes the child cover the whole MDI client area.
        newFrmMain.Dock = DockStyle.Fill
        newFrmMain.Show()

    End Sub

    Private Sub OpenFile(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim OpenFileDialog As New OpenFileDialog
        Dim FName As String


        OpenFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        OpenFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
        ' Passing Me makes the dialog modal to this window, and the chosen name is held only in a
        ' local variable.
        If (OpenFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            FName = OpenFileDialog.FileName
        End If

    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim SaveFileDialog As New SaveFileDialog
        Dim FName As String

        SaveFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        SaveFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"

        If (SaveFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            FName = SaveFileDialog.FileName
        End If
    End Sub

    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Application.Exit()
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Close all child forms of the parent.
        Dim ChildForm As Form
        ' MdiChildren returns a new array, so closing forms inside the loop does not disturb the
        ' enumeration.
        For Each ChildForm In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    Private Sub tsbJobLibrary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbJobLibrary.Click

    End Sub

    Private Sub tsbJobDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbJobDetails.Click

    End Sub

    Private Sub tsbMaterials_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbMaterials.Click
        Cursor.Current = Cursors.WaitCursor
        ' A new materials form is created on each click, so repeated clicks open several
        ' instances.
        Dim frmMaterials As New frmMaterials

        frmMaterials.MdiParent = Me
        frmMaterials.Dock = DockStyle.Fill
        frmMaterials.Show()

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub tsbCAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCAD.Click
        ' Delegates to the expert form created in Load.
        newFrmMain.StartAutoCAD()
    End Sub

    Private Sub tsbTouchAndCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbTouchAndCut.Click
        Cursor.Current = Cursors.WaitCursor
        Try

            Dim SelectedFile As ListView.SelectedListViewItemCollection
            Dim newFileOpen As frmFileOpen

            Dim frmTouchAndCut As New frmTouchAndCut

            Dim newFile As String
            Dim FileExt As String

            newFileOpen = New frmFileOpen

            SelectedFile = newFileOpen.ShowMe(False)

            ' When ShowMe returns Nothing, nothing is opened.
            If SelectedFile IsNot Nothing Then
                ' Only the first selected item is used, and the path is the drive combo text, a
                ' backslash and the item text.
                newFile = newFileOpen.cboLocalDrives.Text & "\" & SelectedFile(0).Text
                ' Mid from Len-2 gives the last three characters. For example, "C:\jobs\a.scn" has
                ' length 13, so Mid starts at 11 and returns "scn", and UCase makes the comparison
                ' case-insensitive.
                FileExt = Mid(newFile, Len(newFile) - 2)

                'If File Selected is a SCN file display error and do not open.
                If UCase(FileExt) = "SCN" Then
                    MsgBox("Macros are not valid in this context. Only Macro's contained in a job can be edited", MsgBoxStyle.Information, "Invalid File")
                    Exit Sub
                End If

                ' Names of four characters or fewer are not opened. The call passes the trimmed
                ' PrimaryDrawing and DOITFile values from the first row of Data.dvJobDefaults.
                If Len(SelectedFile(0).Text) > 4 Then
                    frmTouchAndCut.ShowMe(newFile, Trim(Data.dvJobDefaults(0).Item("PrimaryDrawing")), Trim(Data.dvJobDefaults(0).Item("DOITFile")))
                End If
            End If

        Catch ex As Exception
            ' Passes the message, the base exception, the full exception text and this method's
            ' name to ErrorWrapper, followed by two empty arguments.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString(), ex.ToString(), System.Reflection.MethodBase.GetCurrentMethod().Name, "", "")
        End Try
        Cursor.Current = Cursors.Default
    End Sub

End Class
