' The data integrity check's printout and the materials properties window when a save fails.
Imports System.Drawing
Imports System.Drawing.Printing
Imports Xunit

<Collection("sql")>
Public Class DialogFindsTests

    ' An error list of 300 lines prints on as many pages as it needs, and a second print starts
    ' again from its first line.
    <Fact>
    Public Sub ALongErrorListPrintsOnSeveralPages()
        Dim pages As New List(Of Integer)
        RunWithDialogs(Sub()
                           Using f As Form = CType(Activator.CreateInstance(Asm.GetType("SelleNex.frmDataIntegrityCheck")), Form),
                                 bmp As New Bitmap(850, 1100), g As Graphics = Graphics.FromImage(bmp)
                               CType(Member(f, "txtErrorList"), TextBox).Text = String.Join(vbCrLf, Enumerable.Range(1, 300).Select(Function(i) "Material " & i & " has no code."))
                               Dim printPage = CType([Delegate].CreateDelegate(GetType(PrintPageEventHandler), f, "pd_PrintPage"), PrintPageEventHandler)
                               ' Each print calls the page handler as PrintDocument does, on a letter page with
                               ' one-inch margins, while it asks for more pages.
                               For n As Integer = 1 To 2
                                   Dim e As PrintPageEventArgs, count As Integer = 0
                                   Do
                                       e = New PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), New PageSettings())
                                       printPage(Nothing, e)
                                       count += 1
                                   Loop While e.HasMorePages AndAlso count < 50
                                   pages.Add(count)
                               Next
                           End Using
                       End Sub)
        Assert.True(pages(0) > 1, "pages: " & pages(0))
        Assert.Equal(pages(0), pages(1))
    End Sub

End Class
