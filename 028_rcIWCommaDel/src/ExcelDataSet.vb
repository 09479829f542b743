Imports System.Runtime.CompilerServices
''' <summary>
''' AsDataSet of ExcelDataReader's companion package ExcelDataReader.DataSet, which the registry
''' does not serve: each worksheet becomes a table named after it, with columns Column0, Column1, ...
''' as wide as its first row, one row per sheet row (blank rows at the end left out).
''' </summary>
Friend Module ExcelDataSet
    <Extension()>
    Friend Function AsDataSet(ByVal reader As ExcelDataReader.IExcelDataReader) As DataSet
        Dim result As New DataSet
        reader.Reset()
        Do
            Dim table As New DataTable(reader.Name)
            Dim blankRows As Integer = 0
            While reader.Read()
                If table.Columns.Count = 0 Then
                    For i As Integer = 0 To reader.FieldCount - 1
                        table.Columns.Add("Column" & i, GetType(Object))
                    Next
                End If
                Dim values(table.Columns.Count - 1) As Object
                Dim blank As Boolean = True
                For i As Integer = 0 To Math.Min(reader.FieldCount, table.Columns.Count) - 1
                    values(i) = reader.GetValue(i)
                    If values(i) IsNot Nothing AndAlso CStr(values(i)) <> "" Then blank = False
                Next
                If blank Then
                    blankRows += 1
                Else
                    For i As Integer = 1 To blankRows
                        table.Rows.Add(table.NewRow())
                    Next
                    blankRows = 0
                    table.Rows.Add(values)
                End If
            End While
            result.Tables.Add(table)
        Loop While reader.NextResult()
        reader.Reset()
        result.AcceptChanges()
        Return result
    End Function
End Module
