Imports System.IO

''' <summary>
''' Editor of a DOIT file, the text macro a job names (DOITFile) and the nesting program runs
''' from the DOIT folder (SystemDefaults.DOITFileDir). ShowMe("") starts a new file, saved under
''' the name typed into the DOIT folder; ShowMe(path) opens that file and saves it in place.
''' </summary>
Public Class frmDOIT

    Private msPath As String = ""

    Public Sub ShowMe(ByVal psPath As String)
        msPath = psPath
        If msPath <> "" Then
            txtFileName.Text = Path.GetFileName(msPath)
            txtFileName.ReadOnly = True
            If File.Exists(msPath) Then txtContents.Text = File.ReadAllText(msPath)
        End If
        Me.ShowDialog()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If msPath = "" Then
                Dim sName As String = txtFileName.Text.Trim
                If sName = "" OrElse sName.IndexOfAny(Path.GetInvalidFileNameChars) >= 0 OrElse sName.IndexOfAny(New Char() {"\"c, "/"c, ":"c}) >= 0 Then
                    MessageBox.Show("Enter a file name for the DOIT file.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If File.Exists(Data.Defaults.DOITFileDir & "\" & sName) Then
                    MessageBox.Show("A DOIT file named " & sName & " already exists.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                msPath = Data.Defaults.DOITFileDir & "\" & sName
            End If
            File.WriteAllText(msPath, txtContents.Text)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
