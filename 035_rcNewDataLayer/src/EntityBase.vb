Imports System.Reflection
Imports rc_wcf_RemoteCommAPI.clsGlobalStructures

''' <summary>
''' Base of the entity classes. An entity read from the data layer remembers its row and the
''' values it was read with, so the data layer can write back what a caller changed.
''' </summary>
Public MustInherit Class EntityBase
    Inherits clsReturnValueBase

    ''' <summary>The table of the program's DataSet the entity comes from.</summary>
    Friend MustOverride ReadOnly Property TableName As String

    Friend Row As DataRow
    Friend Original As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    Private Shared ReadOnly PropertyCache As New Dictionary(Of Type, PropertyInfo())

    ''' <summary>The entity's own fields in declaration order.</summary>
    Friend Shared Function Fields(ByVal t As Type) As PropertyInfo()
        SyncLock PropertyCache
            If Not PropertyCache.ContainsKey(t) Then
                PropertyCache(t) = t.GetProperties(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly) _
                    .Where(Function(p) p.CanWrite AndAlso p.GetIndexParameters.Length = 0).OrderBy(Function(p) p.MetadataToken).ToArray
            End If
            Return PropertyCache(t)
        End SyncLock
    End Function

    ''' <summary>Name and type of each field, for writing a schema.</summary>
    Public Function ReturnPropertyList() As List(Of PropertyData)
        Return Fields(Me.GetType).Select(Function(p) New PropertyData With {.Name = p.Name, .DataType = p.PropertyType}).ToList
    End Function

    Public Function GetPropertyValue(ByVal obj As Object, ByVal psName As String) As Object
        Return CallByName(obj, psName, CallType.Get)
    End Function

    Public Sub SetPropertyValue(ByVal obj As Object, ByVal psName As String, ByVal value As Object)
        Dim p As PropertyInfo = obj.GetType.GetProperty(psName, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
        p.SetValue(obj, ToFieldType(value, p.PropertyType))
    End Sub

    Protected Sub CopyValuesFrom(ByVal psSource As EntityBase)
        For Each p As PropertyInfo In Fields(Me.GetType)
            p.SetValue(Me, p.GetValue(psSource))
        Next
    End Sub

    ''' <summary>Converts a cell value (DBNull, text, number) to a field's type.</summary>
    Friend Shared Function ToFieldType(ByVal v As Object, ByVal t As Type) As Object
        Dim isNull As Boolean = v Is Nothing OrElse IsDBNull(v) OrElse (TypeOf v Is String AndAlso CStr(v).Trim = "" AndAlso t IsNot GetType(Object) AndAlso t IsNot GetType(String))
        If t Is GetType(Object) Then Return If(v Is Nothing, DBNull.Value, v)
        Dim u As Type = Nullable.GetUnderlyingType(t)
        If isNull Then Return If(u IsNot Nothing OrElse Not t.IsValueType, Nothing, Activator.CreateInstance(t))
        Return CompilerServices.Conversions.ChangeType(v, If(u, t))
    End Function

    Public Shared Function CvObj(ByVal v As Object) As Object
        Return ToFieldType(v, GetType(Object))
    End Function
    Public Shared Function CvStr(ByVal v As Object) As String
        Return ToFieldType(v, GetType(String))
    End Function
    Public Shared Function CvBool(ByVal v As Object) As Boolean?
        Return ToFieldType(v, GetType(Boolean?))
    End Function
    Public Shared Function CvLong(ByVal v As Object) As Long?
        Return ToFieldType(v, GetType(Long?))
    End Function
    Public Shared Function CvInt(ByVal v As Object) As Integer?
        Return ToFieldType(v, GetType(Integer?))
    End Function
    Public Shared Function CvDbl(ByVal v As Object) As Double?
        Return ToFieldType(v, GetType(Double?))
    End Function
    Public Shared Function CvDate(ByVal v As Object) As Date?
        Return ToFieldType(v, GetType(Date?))
    End Function
    ''' <summary>Converters of fields with no column, or whose readers take .Value: a null cell gives False/0.</summary>
    Public Shared Function CvBoolOr(ByVal v As Object) As Boolean?
        Return CvBool(v).GetValueOrDefault
    End Function
    Public Shared Function CvIntOr(ByVal v As Object) As Integer
        Return CvInt(v).GetValueOrDefault
    End Function
    Public Shared Function CvDblOr(ByVal v As Object) As Double
        Return CvDbl(v).GetValueOrDefault
    End Function

End Class

''' <summary>
''' Base of the list classes: a list of entities that can write its XML schema and, when it came
''' from the data layer, pass additions and removals on to it.
''' </summary>
Public Class EntityList(Of T As {EntityBase, New})
    Inherits List(Of T)

    Friend Owner As clsInterface

    Public Sub New()
    End Sub

    Public Sub New(ByVal items As IEnumerable(Of T))
        MyBase.New(items)
    End Sub

    ''' <summary>Writes an .xsd with one table of the given fields, named as the program's table.</summary>
    Public Sub WriteXMLSchema(ByVal psFileName As String, ByVal psProperties As List(Of PropertyData))
        Dim dsSchema As New DataSet("NewDataSet")
        Dim dt As DataTable = dsSchema.Tables.Add(New T().TableName)
        For Each p As PropertyData In psProperties
            Dim colType As Type = If(Nullable.GetUnderlyingType(p.DataType), p.DataType)
            If colType Is GetType(Object) Then colType = GetType(String)
            dt.Columns.Add(p.Name, colType)
        Next
        dsSchema.WriteXmlSchema(psFileName)
    End Sub

    ''' <summary>Adds an entity; on a list from the data layer it is also inserted (and saved with pbSave).</summary>
    Public Overloads Function Add(ByVal item As T, ByVal pbSave As Boolean) As clsReturnValueBase
        MyBase.Add(item)
        If Owner Is Nothing Then Return New clsReturnValueBase
        Return Owner.InsertEntity(item, pbSave)
    End Function

    ''' <summary>Removes an entity; on a list from the data layer it is also deleted (and saved with pbSave).</summary>
    Public Overloads Function Remove(ByVal item As T, ByVal pbSave As Boolean) As clsReturnValueBase
        MyBase.Remove(item)
        If Owner Is Nothing Then Return New clsReturnValueBase
        Return Owner.DeleteEntity(item, pbSave)
    End Function

End Class
