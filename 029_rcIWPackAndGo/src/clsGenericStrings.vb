' Builds a DataTable of string pairs, each with an optional key, and lets callers add rows and
' count them. The constructor must run first, since it creates the table schema that Add fills.
' Add and Count work on GenStrings, while the indexer, the enumerator and Remove go through the
' separate mCol collection. Every member reports exceptions through the shared handler and returns
' its default value instead of throwing.
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports rcGlobalExceptionHandler

Public Class clsGenericStrings
    Implements System.Collections.IEnumerable

#Region " Constants "

    '------------------------------------------------------------------
    ' Constants common to all classes.
    '------------------------------------------------------------------
    Private Const FILE_NAME As String = "clsGenericStrings.vb"

#End Region 'Omit Rename 3rd Party Constant Files for this file.

    Private mCol As Collection

    ''' <summary>
    ''' Public so callers can query or bind to the rows directly; the columns are String, String1
    ''' and Key, all typed as String.
    ''' </summary>
    Public GenStrings As DataTable

    Public Function Add(ByRef sString As String, ByRef sString1 As String, Optional ByRef sKey As String = "") As DataRow
        Try
            ' create a new object
            Dim objNewMember As DataRow
            ' define the item
            objNewMember = GenStrings.NewRow
            objNewMember("String") = sString
            objNewMember("String1") = sString1
            ' Len of an empty key is 0, which converts to False, so with the default "" the Key
            ' cell is left unset (DBNull). Any non-empty key is stored as given; the table has no
            ' unique constraint, so duplicate keys are accepted.
            If Len(sKey) Then
                objNewMember("Key") = sKey
            End If
            ' add to collection
            GenStrings.Rows.Add(objNewMember)
            ' The returned row is already attached to GenStrings, so edits to it change the table.
            ' If NewRow or Rows.Add throws, the handler reports it and the function returns
            ' Nothing.
            Add = objNewMember
        Catch ex As Exception
            bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Function

    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As DataRow
        Get
            Try
                Item = mCol.Item(vntIndexKey)
            Catch ex As Exception
                bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
            End Try
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Try
                Count = GenStrings.Rows.Count
            Catch ex As Exception
                bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
            End Try
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Try
            GetEnumerator = mCol.GetEnumerator
        Catch ex As Exception
            bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Function

    Public Sub Remove(ByRef vntIndexKey As Object)
        Try
            mCol.Remove(vntIndexKey)
        Catch ex As Exception
            bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub


    Private Sub Class_Initialize_Renamed()
    End Sub
    Public Sub New()
        MyBase.New()
        Try
            GenStrings = New DataTable
            ' The third argument is a column expression; an empty string makes this an ordinary
            ' stored column rather than a computed one.
            GenStrings.Columns.Add("String", GetType(String), "")
            GenStrings.Columns.Add("String1", GetType(String), "")
            GenStrings.Columns.Add("Key", GetType(String), "")
        Catch ex As Exception
            bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

    Private Sub Class_Terminate_Renamed()
    End Sub
End Class
