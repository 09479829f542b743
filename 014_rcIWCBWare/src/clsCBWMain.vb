''' <summary>
''' Host entry point: shows the CabnetWare wizard and hands back the parts it read.
''' </summary>
Public Class clsCBWMain
    Public DataCollection As rcIWDataCollection.clsDataCollection

    Public Function CBWmain() As rcIWDataCollection.clsDataCollection
        Dim frm As New frmMain

        DataCollection = New rcIWDataCollection.clsDataCollection
        frm.DataCollection = DataCollection
        frm.ShowDialog()
        frm.Dispose()
        CBWmain = DataCollection
    End Function
End Class
