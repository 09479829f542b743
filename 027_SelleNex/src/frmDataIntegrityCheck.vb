Public Class frmDataIntegrityCheck

    Public Sub ShowMe( _
    ByVal strErrorList As String)

        txtErrorList.Text = strErrorList
        Me.ShowDialog()

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

    ' Line of the wrapped error list that the next printed page starts with.
    Private intPrintLine As Integer

    Private Sub DrawOutput(ByVal g As Graphics, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim strOutputString As String
        Dim Line As Long
        Dim boolFlag As Boolean

        Dim font1 As Font = New Font("Times", 16)
        Dim font2 As Font = New Font("Times", 10)
        Dim i As Integer

        ' Drawing the Header in Font1
        g.DrawString("Router-SELTEVIA Automation Suite Material Integrity Check" & Chr(13) & Chr(10) & Chr(13) & Chr(10), _
                                font1, Brushes.Black, 60, 50)

        ' Line counts characters since the last break. At 80, boolFlag makes the next space start
        ' a new line, so lines run past 80 until a space comes, and a run without spaces is never
        ' split.
        Line = 0
        strOutputString = ""
        For i = 0 To Me.txtErrorList.Text.Length - 1
            If Me.txtErrorList.Text(i) = "5" Then
                Debug.Print("sdf")
            End If

            ' A carriage return resets the count; a line feed right after it is skipped, since the
            ' break is already written.
            If Asc(Me.txtErrorList.Text(i)) = 13 Then
                strOutputString = strOutputString + Chr(13) + Chr(10)
                boolFlag = False
                Line = 0
            ElseIf Asc(Me.txtErrorList.Text(i)) = 10 AndAlso i > 0 AndAlso Asc(Me.txtErrorList.Text(i - 1)) = 13 Then
                Line = 0
            Else
                If Line = 80 Then
                    boolFlag = True
                    ' The space that triggers the break is still appended, so the wrapped line
                    ' starts with it.
                    If Asc(Me.txtErrorList.Text(i)) = 32 Or Asc(Me.txtErrorList.Text(i)) = 13 Then
                        strOutputString = strOutputString + Chr(13) + Chr(10)
                        boolFlag = False
                        Line = 0
                    End If
                    strOutputString = strOutputString + Me.txtErrorList.Text(i)
                Else
                    If boolFlag = True Then
                        If Asc(Me.txtErrorList.Text(i)) = 32 Or Asc(Me.txtErrorList.Text(i)) = 13 Then
                            strOutputString = strOutputString + Chr(13) + Chr(10)
                            boolFlag = False
                            Line = 0
                        End If
                    End If
                    strOutputString = strOutputString + Me.txtErrorList.Text(i)
                End If
            End If
            Line = Line + 1

        Next
        ' Below the header go the lines from intPrintLine on that fit above the bottom margin;
        ' while lines are left, HasMorePages asks for another page, which starts with the next one.
        Dim strLines() As String = strOutputString.Split(New String() {Chr(13) & Chr(10)}, StringSplitOptions.None)
        Dim intCount As Integer = Math.Max(1, Math.Min(CInt(Int((e.MarginBounds.Bottom - 80) / font2.GetHeight(g))), strLines.Length - intPrintLine))
        g.DrawString(String.Join(Chr(13) & Chr(10), strLines, intPrintLine, intCount), font2, _
                            Brushes.Black, 60, 80)
        intPrintLine = intPrintLine + intCount
        e.HasMorePages = intPrintLine < strLines.Length
        If Not e.HasMorePages Then intPrintLine = 0
        font1.Dispose()
        font2.Dispose()
    End Sub

    Private Sub pd_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        DrawOutput(e.Graphics, e)
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim printDoc As New Printing.PrintDocument
        ' pd_PrintPage has no Handles clause, so it is attached to this new document here.
        AddHandler printDoc.PrintPage, AddressOf Me.pd_PrintPage

        Dim printDialog As New PrintDialog
        printDialog.Document = printDoc

        'This is the driver code - it simply shows a dialog and then prints if user has not cancelled
        If printDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            printDoc.Print()
        End If

        ' Closes whether printing was confirmed or cancelled.
        Me.Close()
    End Sub

    Private Sub frmDataIntegrityCheck_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
