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

    ' A material renamed together with a cost longer than its column takes fails to save: the
    ' error is shown, the stored material keeps its name and the window stays open.
    <Fact>
    Public Sub AFailedMaterialSaveKeepsTheStoredMaterialAndTheWindowOpen()
        Dim tag As String = Guid.NewGuid.ToString("N").Substring(0, 6)
        Dim cost As DataColumn = Nothing
        Dim stayedOpen As Boolean
        Try
            Exec("INSERT INTO Materials (MatDesc, MatCode, XDim, YDim, Thickness, MinDropOff, BridgeWidth, LEdgeAllowance, REdgeAllowance, TEdgeAllowance, BEdgeAllowance, IrEdgeAllowance, ScrapCutDistFromPart, Rotation, " &
                 "Attribute1, Attribute2, Attribute3, Attribute4, Attribute5, MaterialHandlingCode, NestType, Cost, JobsPerCart, OpenCartThreshold, Qty, Priority, Deleted, CutScrap, UseScrap, InventoryScrap, Z0IsTop, AltMatDecreaseQty) " &
                 "VALUES (@g, @h, '96', '48', '0.75', '12', '0.125', '0.125', '0.125', '0.125', '0.125', '0.125', '0', 'ALL', '', '', '', '', '', '', '0', '1.00', '100', '95', '999', '10', 0, 0, 0, 0, 0, 0)", "Oak " & tag, "O" & tag)
            Dim texts = RunMain(Sub(main)
                                    ' The table takes the width of the Cost column, varchar(10).
                                    cost = CType(Member(Member(Asm.GetType("SelleNex.modStartUp"), "Data"), "ds"), DataSet).Tables("Materials").Columns("Cost")
                                    cost.MaxLength = 10
                                    CType(Member(main, "cboMaterials"), ComboBox).Text = "Oak " & tag
                                    AnswerDialog("frmMaterialsProperties", Sub(f)
                                                                               CType(Member(f, "txtMatDesc"), TextBox).Text = "Walnut " & tag
                                                                               CType(Member(f, "txtCost"), TextBox).Text = "1234567.890"
                                                                               CType(Member(f, "btnOk"), Button).PerformClick()
                                                                               stayedOpen = f.Visible
                                                                               If f.Visible Then CType(Member(f, "btnCancel"), Button).PerformClick()
                                                                           End Sub)
                                    CType(Member(main, "cmnuMaterials_Edit"), ToolStripItem).PerformClick()
                                End Sub)
            Assert.Single(texts)
            Assert.Equal({"Oak " & tag & " 1.00"}, Query("SELECT MatDesc, Cost FROM Materials WHERE MatCode = @g", "O" & tag))
            Assert.True(stayedOpen)
        Finally
            If cost IsNot Nothing Then cost.MaxLength = -1
            Exec("DELETE FROM Materials WHERE MatCode = @g", "O" & tag)
        End Try
    End Sub

End Class
