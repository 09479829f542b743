Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Win32

Public Class clsDesignPro
    Const MODULE_NAME As String = "clsDesignPro"
    Dim ConnectionString As String
    Dim dBaseConnection As OleDbConnection
    Dim dBaseCommand As OleDbCommand


    ''' <summary>
    ''' Opens the dBase folder named by psPath in exclusive share mode, deletes every row of
    ''' Label.dbf and closes the connection again. Any failure is shown in a message box and is not
    ''' passed back to the caller.
    ''' </summary>
    Private Sub OpenLabelDBF(ByVal psPath As String)
        Try
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + psPath + ";Extended Properties=dBase III;mode=share exclusive"
            dBaseConnection = New OleDbConnection(ConnectionString)
            dBaseConnection.Open()
            dBaseCommand = New OleDbCommand("DELETE FROM Label.dbf", dBaseConnection)
            dBaseCommand.ExecuteNonQuery()
            dBaseConnection.Close()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' ImportFile is a folder. label.txt is read from it, and because a Jet dBase III source names
    ''' a directory, label.dbf in that same folder is emptied and then refilled with one row per
    ''' text line.
    ''' </summary>
    Sub ImportLabel(ByVal ImportFile As String)

        Dim sFile As StreamReader
        Dim sInput As String

        Dim i As Int32
        Dim insertSql As String
        Dim selectSql As String

        sFile = New StreamReader(ImportFile & "\label.txt")

        Dim FieldArray(20) As String

        Dim dataAdapter As OleDbDataAdapter = New OleDbDataAdapter()

        dataAdapter.SelectCommand = New OleDbCommand()
        dataAdapter.SelectCommand.Connection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & ImportFile & ";" & "Extended Properties=dBASE III")
        ' Clearing the table first makes the import replace its contents rather than append. If
        ' this delete fails, the reader and connection are closed, the error goes to ErrorWrapper
        ' and nothing is inserted.
        dataAdapter.SelectCommand.CommandText = "DELETE * FROM label.dbf"
        dataAdapter.SelectCommand.CommandType = CommandType.Text

        Try

            dataAdapter.SelectCommand.Connection.Open()

        Catch ex As Exception
        End Try

        Try
            dataAdapter.SelectCommand.ExecuteNonQuery()
        Catch ex As Exception

            sFile.Close()
            dataAdapter.SelectCommand.Connection.Close()
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, Reflection.MethodBase.GetCurrentMethod.Name, "", "")
            Exit Sub

        End Try

        Try

            Do Until sFile.EndOfStream

                sInput = sFile.ReadLine
                ' Lines are split on every comma with no quoting rules, so a value that contains a
                ' comma becomes two fields.
                FieldArray = sInput.Split(","c)

                insertSql = "INSERT INTO [label.dbf] ("
                selectSql = "SELECT "

                ' All twenty columns Field1 to Field20 are always named. A line with fewer values
                ' throws an index error on each missing one, which is caught so an empty string is
                ' inserted instead, and values past the twentieth are ignored. For example, the
                ' line A,B'C gives SELECT 'A', 'B''C' followed by eighteen '' entries, because
                ' single quotes are doubled.
                For i = 0 To 19

                    If i = 19 Then

                        Try
                            insertSql = insertSql & "Field" & (i + 1) & ")"
                            selectSql = selectSql & "'" & FieldArray(i).Replace("'", "''") & "'"
                        Catch ex As Exception
                            selectSql = selectSql & "''"
                        End Try

                    Else

                        Try
                            insertSql = insertSql & "Field" & (i + 1) & ", "
                            selectSql = selectSql & "'" & FieldArray(i).Replace("'", "''") & "', "
                        Catch ex As Exception
                            selectSql = selectSql & "'', "
                        End Try

                    End If

                Next

                dataAdapter.SelectCommand.CommandText = insertSql & (Chr(13) + Chr(10)) & selectSql
                dataAdapter.SelectCommand.CommandType = CommandType.Text

                ' After the first pass the connection is already open, so Open throws here and the
                ' empty Catch discards the error. The insert then runs on the connection that is
                ' still open.
                Try

                    dataAdapter.SelectCommand.Connection.Open()

                Catch ex As Exception

                End Try

                Try

                    dataAdapter.SelectCommand.ExecuteNonQuery()

                Catch ex As Exception

                    sFile.Close()
                    dataAdapter.SelectCommand.Connection.Close()
                    ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, Reflection.MethodBase.GetCurrentMethod.Name, "", "")
                    Exit Sub

                End Try

            Loop

            sFile.Close()

            dataAdapter.SelectCommand.Connection.Close()

        Catch ex As Exception

            sFile.Close()
            dataAdapter.SelectCommand.Connection.Close()
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, Reflection.MethodBase.GetCurrentMethod.Name, "", "")

        End Try

    End Sub

End Class
