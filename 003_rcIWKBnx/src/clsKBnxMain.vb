''' <summary>
''' Opens the import form with a fresh data collection, waits while the form fills it, and hands
''' that same collection back to the caller. The product name is set to "KABnx" when an instance is
''' created. ReturnVersion reports the assembly version as text.
''' </summary>
<System.Runtime.InteropServices.ProgId("clsKBnxMain_NET.clsKBnxMain")> Public Class clsKBnxMain
    Public DataCollection As rcIWDataCollection.clsDataCollection

    Private mvarProductName As String
    Public Property ProductName() As String
        Get
            ProductName = mvarProductName
        End Get
        Set(ByVal Value As String)
            mvarProductName = Value
        End Set
    End Property
    Public Function CabVismain() As rcIWDataCollection.clsDataCollection
        Dim frm As New frmMain

        ' Each call replaces DataCollection with a new empty collection before the form receives
        ' it, so items from an earlier import are not carried into the next result.
        DataCollection = New rcIWDataCollection.clsDataCollection
        frm.DataCollection = DataCollection
        frm.ShowDialog()
        frm.Dispose()
        CabVismain = DataCollection
    End Function
    Public Function ReturnVersion() As String
        ReturnVersion = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision

    End Function

    Private Sub Class_Initialize_Renamed()
        ProductName = "KABnx"
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

End Class
