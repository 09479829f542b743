Option Explicit On 

Imports System.IO
Imports System.Data.SqlClient
''' <summary>
''' Edits the six quick-access buttons. Edits go into the Data.dvUserButtons rows and are saved on
''' OK or rejected on Cancel.
''' </summary>
Public Class frmUserButtons

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        With FolderBrowserDialog1
            ' Clearing the path makes the picker start at the root each time rather than at the
            ' last pick.
            .SelectedPath = ""
            .RootFolder = Environment.SpecialFolder.MyComputer
            Dim result As DialogResult = .ShowDialog()
            ' On Cancel the existing path is kept.
            If result = Windows.Forms.DialogResult.OK Then
                txtPath.Text = .SelectedPath
            End If
        End With
    End Sub

    Private Sub tsbtn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtn1.Click
        'btn1
        'first save the data on the button that is currently highlighted
        KeepCurrentButtonData()
        ' The red back colour is the only record of which button is being edited.
        ' KeepCurrentButtonData finds that button by its colour, so it must run before this
        ' recolouring, or the text boxes would be saved into the newly clicked button.
        tsbtn1.BackColor = Color.Red
        tsbtn2.BackColor = Me.BackColor
        tsbtn3.BackColor = Me.BackColor
        tsbtn4.BackColor = Me.BackColor
        tsbtn5.BackColor = Me.BackColor
        tsbtn6.BackColor = Me.BackColor
        'load the data on the button
        txtDescription.Text = Data.dvUserButtons(0)("Description")
        txtPath.Text = Data.dvUserButtons(0)("path")
    End Sub

    ''' <summary>
    ''' Same steps as tsbtn1; the row index is the button number minus one.
    ''' </summary>
    Private Sub tsbtn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtn2.Click
        'btn2
        'first save the data on the button that is currently highlighted
        KeepCurrentButtonData()
        tsbtn1.BackColor = Me.BackColor
        tsbtn2.BackColor = Color.Red
        tsbtn3.BackColor = Me.BackColor
        tsbtn4.BackColor = Me.BackColor
        tsbtn5.BackColor = Me.BackColor
        tsbtn6.BackColor = Me.BackColor
        'load the data on the button
        txtDescription.Text = Data.dvUserButtons(1)("Description")
        txtPath.Text = Data.dvUserButtons(1)("path")
    End Sub

    Private Sub tsbtn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtn3.Click
        'btn3
        'first save the data on the button that is currently highlighted
        KeepCurrentButtonData()
        tsbtn1.BackColor = Me.BackColor
        tsbtn2.BackColor = Me.BackColor
        tsbtn3.BackColor = Color.Red
        tsbtn4.BackColor = Me.BackColor
        tsbtn5.BackColor = Me.BackColor
        tsbtn6.BackColor = Me.BackColor
        'load the data on the button
        txtDescription.Text = Data.dvUserButtons(2)("Description")
        txtPath.Text = Data.dvUserButtons(2)("path")
    End Sub

    Private Sub tsbtn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtn4.Click
        'btn4
        'first save the data on the button that is currently highlighted
        KeepCurrentButtonData()
        tsbtn1.BackColor = Me.BackColor
        tsbtn2.BackColor = Me.BackColor
        tsbtn3.BackColor = Me.BackColor
        tsbtn4.BackColor = Color.Red
        tsbtn5.BackColor = Me.BackColor
        tsbtn6.BackColor = Me.BackColor
        'load the data on the button
        txtDescription.Text = Data.dvUserButtons(3)("Description")
        txtPath.Text = Data.dvUserButtons(3)("path")
    End Sub

    Private Sub tsbtn5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtn5.Click
        'btn5
        'first save the data on the button that is currently highlighted
        KeepCurrentButtonData()
        tsbtn1.BackColor = Me.BackColor
        tsbtn2.BackColor = Me.BackColor
        tsbtn3.BackColor = Me.BackColor
        tsbtn4.BackColor = Me.BackColor
        tsbtn5.BackColor = Color.Red
        tsbtn6.BackColor = Me.BackColor
        'load the data on the button
        txtDescription.Text = Data.dvUserButtons(4)("Description")
        txtPath.Text = Data.dvUserButtons(4)("path")
    End Sub

    Private Sub tsbtn6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtn6.Click
        'btn6
        'first save the data on the button that is currently highlighted
        KeepCurrentButtonData()
        tsbtn1.BackColor = Me.BackColor
        tsbtn2.BackColor = Me.BackColor
        tsbtn3.BackColor = Me.BackColor
        tsbtn4.BackColor = Me.BackColor
        tsbtn5.BackColor = Me.BackColor
        tsbtn6.BackColor = Color.Red
        'load the data on the button
        txtDescription.Text = Data.dvUserButtons(5)("Description")
        txtPath.Text = Data.dvUserButtons(5)("path")
    End Sub

    Private Function GetButtonData(ByVal pstrDesc As String) As Boolean
        Dim dvTemp As DataView = Data.dvUserButtons
        dvTemp.RowFilter = "Description = '" & Replace(pstrDesc, "'", "''") & "'"
        If dvTemp.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Writes the text boxes into the caption and row of whichever button is red. Before any button
    ''' has been clicked none is red, so nothing is written. Changes stay in the in-memory rows
    ''' until OK saves them.
    ''' </summary>
    Private Sub KeepCurrentButtonData()
        'see which tab is highlighted and save that data 
        'there is no need to open the databse until the user hits ae save button
        If tsbtn1.BackColor = Color.Red Then
            tsbtn1.Text = txtDescription.Text
            Data.dvUserButtons(0)("Description") = txtDescription.Text
            Data.dvUserButtons(0)("Path") = txtPath.Text
        ElseIf tsbtn2.BackColor = Color.Red Then
            tsbtn2.Text = txtDescription.Text
            Data.dvUserButtons(1)("Description") = txtDescription.Text
            Data.dvUserButtons(1)("Path") = txtPath.Text
        ElseIf tsbtn3.BackColor = Color.Red Then
            tsbtn3.Text = txtDescription.Text
            Data.dvUserButtons(2)("Description") = txtDescription.Text
            Data.dvUserButtons(2)("Path") = txtPath.Text
        ElseIf tsbtn4.BackColor = Color.Red Then
            tsbtn4.Text = txtDescription.Text
            Data.dvUserButtons(3)("Description") = txtDescription.Text
            Data.dvUserButtons(3)("Path") = txtPath.Text
        ElseIf tsbtn5.BackColor = Color.Red Then
            tsbtn5.Text = txtDescription.Text
            Data.dvUserButtons(4)("Description") = txtDescription.Text
            Data.dvUserButtons(4)("Path") = txtPath.Text
        ElseIf tsbtn6.BackColor = Color.Red Then
            tsbtn6.Text = txtDescription.Text
            Data.dvUserButtons(5)("Description") = txtDescription.Text
            Data.dvUserButtons(5)("Path") = txtPath.Text
        End If
    End Sub


    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Store the open button's edits first, otherwise the last changes would miss the save.
        KeepCurrentButtonData()
        Data.SaveUserButtons()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Undoes every row edit made since the table's changes were last accepted, including edits
        ' already stored by earlier button switches.
        Data.ds.Tables("UserButtons").RejectChanges()
        Me.Close()

    End Sub

    Private Sub frmUserButtons_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Rows 0 to 5 of the view map to tsbtn1 to tsbtn6 in order. The view needs at least six
        ' rows or the indexer throws.
        With Data.dvUserButtons
            tsbtn1.Text = .Item(0)("Description")
            tsbtn2.Text = .Item(1)("Description")
            tsbtn3.Text = .Item(2)("Description")
            tsbtn4.Text = .Item(3)("Description")
            tsbtn5.Text = .Item(4)("Description")
            tsbtn6.Text = .Item(5)("Description")
        End With
    End Sub
End Class
