''' <summary>
''' Host entry point: shows the Pattern Systems wizard and hands back what it read.
''' </summary>
Public Class clsPatSysMain
    Public DataCollection As rcIWDataCollection.clsDataCollection

    Public Function PatSysMain() As rcIWDataCollection.clsDataCollection
        Dim frm As New frmMain

        DataCollection = New rcIWDataCollection.clsDataCollection
        frm.DataCollection = DataCollection
        frm.ShowDialog()
        frm.Dispose()
        PatSysMain = DataCollection
    End Function
End Class
