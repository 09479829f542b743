' Defines a record for one shape-done file (part id, status, file name, nested name, material
' code) and a collection that builds and stores such records. Add copies its arguments into a new
' record and stores it in a Visual Basic Collection, keyed when a key is given. Item, Remove,
' Count and enumeration all delegate to that same inner collection, which the constructor creates
' before any Add can run.
Option Explicit On 

Imports System.Runtime.InteropServices

''' <summary>
''' ProgId gives the COM name under which this class is registered.
''' </summary>
<ProgId("clsShapeDoneFile_NET.clsShapeDoneFile")> _
Public Class clsShapeDoneFile

    ''' <summary>
    ''' Backing fields are set with no checks, so the properties accept Nothing and any Short
    ''' status.
    ''' </summary>
    Private mvarPartGUID As String 'local copy
    Private mvarShapeDoneStatus As Short 'local copy
    Private mvarShapeDoneFilename As String 'local copy
    Private mvarNestedName As String 'local copy
    Private mvarMatCode As String

Public Property NestedName As String
    Get
        NestedName = mvarNestedName

    End Get

    Set(ByVal Value As String)
        mvarNestedName = Value

    End Set
End Property


Public Property ShapeDoneFileName As String
    Get
        ShapeDoneFileName = mvarShapeDoneFilename

    End Get

    Set(ByVal Value As String)
        mvarShapeDoneFilename = Value

    End Set
End Property


Public Property ShapeDoneStatus() As Short
    Get
        ShapeDoneStatus = mvarShapeDoneStatus

    End Get

    Set(ByVal Value As Short)
        mvarShapeDoneStatus = Value

    End Set
End Property

Public Property PartGUID As String
    Get
        PartGUID = mvarPartGUID

    End Get

    Set(ByVal Value As String)
        mvarPartGUID = Value

    End Set
End Property


Public Property MatCode As String
    Get
        MatCode = mvarMatCode

    End Get

    Set(ByVal Value As String)
        mvarMatCode = Value

    End Set
End Property


End Class

<ProgId("clsShapeDoneFiles_NET.clsShapeDoneFiles")> _
Public Class clsShapeDoneFiles
    Implements System.Collections.IEnumerable

Private mCol As Collection

''' <summary>
''' The ByRef arguments are only read, so caller variables are never changed; a duplicate sKey makes
''' the inner Add throw, and an empty key stores the record reachable only by position or
''' enumeration.
''' </summary>
Public Function Add(ByRef PartGUID As String, ByRef ShapeDoneStatus As Short, ByRef ShapeDoneFileName As String, ByRef NestedName As String, ByVal MatCode As String, Optional ByRef sKey As String = "") As clsShapeDoneFile

Dim objNewMember As clsShapeDoneFile
objNewMember = New clsShapeDoneFile

objNewMember.PartGUID = PartGUID
objNewMember.ShapeDoneStatus = ShapeDoneStatus
objNewMember.NestedName = NestedName
objNewMember.ShapeDoneFileName = ShapeDoneFileName
objNewMember.MatCode = MatCode

If Len(sKey) = 0 Then
    mCol.Add(objNewMember)
Else
    mCol.Add(objNewMember, sKey)
End If


Add = objNewMember
' Clears only the local reference; the record stays held by mCol and by the returned value.
objNewMember = Nothing


End Function

''' <summary>
''' vntIndexKey is either a 1-based position or a string key, e.g. Item(1) is the first record
''' added; an unknown key or out-of-range position throws.
''' </summary>
Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsShapeDoneFile
Get
Item = mCol.Item(vntIndexKey)
End Get
End Property



Public ReadOnly Property Count() As Integer
Get
Count = mCol.Count
End Get
End Property


Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
    GetEnumerator = mCol.GetEnumerator
End Function


''' <summary>
''' Removing by position shifts each later record down one, e.g. after Remove(1) the old second
''' record is Item(1).
''' </summary>
Public Sub Remove(ByRef vntIndexKey As Object)
mCol.Remove(vntIndexKey)
End Sub



Private Sub Class_Initialize_Renamed()
mCol = New Collection
End Sub
Public Sub New()
MyBase.New()
Class_Initialize_Renamed()
End Sub
Private Sub Class_Terminate_Renamed()

mCol = Nothing
End Sub
End Class
