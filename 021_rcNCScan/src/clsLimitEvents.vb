' Keeps an ordered set of clsLimitEvent objects in a VB Collection that the constructor creates,
' so every member call needs a constructed instance. Add builds an event from separate values, and
' ShortAdd builds one from an existing event's fields. Both store the new event with an optional
' key and return the stored object. Callers then read events back by position or key, count them,
' remove them or walk them with For Each.
Option Strict Off
Option Explicit On
Public Class clsLimitEvents
    Implements System.Collections.IEnumerable

    Dim mCol As Collection

    Public Function ShortAdd(ByRef psLimitEvent As clsLimitEvent, Optional ByRef sKey As String = "") As clsLimitEvent

        'create a new object
        Dim objNewMember As clsLimitEvent
        objNewMember = New clsLimitEvent

        ' Copies each field into a new object, so later changes to the caller's event do not reach
        ' the stored one.
        objNewMember.NCCodeFile = psLimitEvent.NCCodeFile
        objNewMember.LineNumber = psLimitEvent.LineNumber
        objNewMember.Axis = psLimitEvent.Axis
        objNewMember.AxisValue = psLimitEvent.AxisValue
        objNewMember.AxisUpperLimit = psLimitEvent.AxisUpperLimit
        objNewMember.AxisLowerLimt = psLimitEvent.AxisLowerLimt
        objNewMember.JobName = psLimitEvent.JobName

        ' An empty key stores the event unkeyed; a key already in the collection makes
        ' Collection.Add throw.
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        'return the object created
        ShortAdd = objNewMember
        ' Clears only the local variable; the returned reference still points at the stored event.
        objNewMember = Nothing

    End Function

    Public Function Add(ByRef NCCodeFile As String, ByRef LineNumber As Integer, ByRef Axis As String, ByRef AxisValue As Double, ByRef AxisUpperLimit As Double, ByRef AxisLowerLimt As Double, Optional ByRef sKey As String = "", Optional ByRef JobName As String = "") As clsLimitEvent
        'create a new object
        Dim objNewMember As clsLimitEvent
        objNewMember = New clsLimitEvent

        'set the properties passed into the method
        objNewMember.NCCodeFile = NCCodeFile
        objNewMember.LineNumber = LineNumber
        objNewMember.Axis = Axis
        objNewMember.AxisValue = AxisValue
        objNewMember.AxisUpperLimit = AxisUpperLimit
        objNewMember.AxisLowerLimt = AxisLowerLimt
        objNewMember.JobName = JobName

        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If


        'return the object created
        Add = objNewMember
        objNewMember = Nothing

    End Function

    ''' <summary>
    ''' Accepts a 1-based position or a string key, as Collection.Item does.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsLimitEvent
        Get
            Item = mCol.Item(vntIndexKey)
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property
    ''' <summary>
    ''' Hands out the Collection's enumerator, so For Each yields the events in insertion order.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.GetEnumerator
    End Function

    Public Sub Remove(ByRef vntIndexKey As Object)
        mCol.Remove(vntIndexKey)
    End Sub

    Private Sub Class_Initialize_Renamed()
        'creates the collection when this class is created
        mCol = New Collection
    End Sub
    ''' <summary>
    ''' Creates mCol before any Add can run.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        'destroys collection when this class is terminated
        mCol = Nothing
    End Sub
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
End Class
