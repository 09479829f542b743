' Groups one ImportedDataItems and one clsVariables as public fields; the constructor creates
' both, so each starts empty rather than Nothing.
Imports System.Runtime.InteropServices
<ProgId("clsDataCollection_NET.clsDataCollection")> Public Class clsDataCollection
    Public ImpDataItems As ImportedDataItems
    Public ImpVarItems As clsVariables
    
    Private Sub Class_Initialize_Renamed()
        ImpDataItems = New ImportedDataItems
        ImpVarItems = New clsVariables
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
End Class
