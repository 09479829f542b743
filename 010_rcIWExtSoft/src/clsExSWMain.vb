''' <summary>
''' Host entry point: shows the Extreme Software wizard and hands back the parts it read.
''' </summary>
Public Class clsExSWMain
    Public DataCollection As rcIWDataCollection.clsDataCollection

    Public Function ExSWmain() As rcIWDataCollection.clsDataCollection
        Dim frm As New frmMain

        DataCollection = New rcIWDataCollection.clsDataCollection
        frm.DataCollection = DataCollection
        frm.ShowDialog()
        frm.Dispose()
        ExSWmain = DataCollection
    End Function
End Class
