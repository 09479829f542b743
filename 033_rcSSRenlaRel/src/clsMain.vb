Option Strict Off
Option Explicit On

Public Class clsMain
    'defining public variables - should match original
    Public DataCollection As rcIWDataCollection.clsDataCollection

    Private mvarProductName As String
    Public Property ProductName() As String
        Get
            ProductName = mvarProductName
        End Get
        Set(ByVal Value As String)
            'used when assigning a value to the property, on the left
            'side of an assignment.
            'Syntax: X.ProductName = 5
            mvarProductName = Value
        End Set
    End Property

    Public Data As rcNewDataLayer.clsInterface

    'main function 
    Public Function Custom1Main() As rcIWDataCollection.clsDataCollection


        ' Each call starts a new DataCollection and gives the form that same instance. ShowDialog
        ' blocks until the form closes, so the returned object holds whatever the form put into
        ' it.
        Dim MyForm As frmMain
        MyForm = New frmMain
        DataCollection = New rcIWDataCollection.clsDataCollection

        MyForm.DataCollection = DataCollection
        ' Data is passed on as the host set it, which is Nothing if it was never set.
        MyForm.Data = Data
        MyForm.ShowDialog()
        MyForm.Dispose()
        Custom1Main = DataCollection

    End Function

    Public Function ReturnVersion() As String
    End Function


    Public Sub New()
        ProductName = "RenlaRel"
    End Sub

End Class
