' Clears the label.dbf dBase table in a folder and refills it from a comma-separated label.txt in
' that folder through the Jet OLE DB provider. ImportLabel uses one connection: it deletes every
' row, then sends one INSERT of twenty text fields per text line. On a database failure it closes
' the reader and connection, reports through modStartUp.ErrorWrapper and stops. OpenLabelDBF only
' empties the table and shows failures in a message box.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Data.OleDb

Public Class clsDesignPro

    Const MODULE_NAME As String = "clsDesignPro"
    Dim ConnectionString As String
    Dim dBaseConnection As OleDbConnection
    Dim dBaseCommand As OleDbCommand
    Dim dBaseDataReader As OleDbDataReader
    Dim dBaseCommand_Txt As OleDbCommand
    Dim dBaseDataReader_Txt As OleDbDataReader

    ''' <summary>
    ''' Opens with an exclusive share mode, runs one DELETE and closes again; failures are only
    ''' shown, so callers cannot tell whether the table was cleared.
    ''' </summary>
    Private Sub OpenLabelDBF(ByVal psPath As String)

        Try
            'create connection string
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + psPath + ";Extended Properties=dBase III;mode=share exclusive"

            'try opening .dbf database
            dBaseConnection = New OleDbConnection(ConnectionString)
            dBaseConnection.Open()
            dBaseCommand = New OleDbCommand("DELETE FROM Label.dbf", dBaseConnection) 'for label file
            dBaseCommand.ExecuteNonQuery()
            dBaseConnection.Close()

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    Public Sub ImportLabel(ByVal ImportFile As String)

        Dim sFilePath As String = ImportFile

        ' label.txt is opened outside every Try block, so a missing file throws to the caller
        ' before the table is touched.
        Dim file As New StreamReader(sFilePath & "\label.txt")

        Dim sPropertyData As String
        Dim sInsert As String
        Dim sSelect As String
        Dim i As Integer
        Dim fields(20) As String

        Dim oLocalDBCmd As New System.Data.OleDb.OleDbDataAdapter

        oLocalDBCmd.SelectCommand = New System.Data.OleDb.OleDbCommand

        oLocalDBCmd.SelectCommand.Connection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + sFilePath + ";Extended Properties=dBASE III")

        oLocalDBCmd.SelectCommand.CommandText = "DELETE * FROM label.dbf"

        oLocalDBCmd.SelectCommand.CommandType = System.Data.CommandType.Text

        Try
            oLocalDBCmd.SelectCommand.Connection.Open()

        Catch ex As Exception
        End Try

        Try
            oLocalDBCmd.SelectCommand.ExecuteNonQuery()


        Catch ex As Exception
            file.Close()
            oLocalDBCmd.SelectCommand.Connection.Close()
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString)
            Exit Sub
        End Try


        Try

            Do While Not file.EndOfStream

                sPropertyData = file.ReadLine()
                ' Each line is split on every comma with no quote handling, so a comma inside a
                ' value shifts the rest into later fields.
                fields = sPropertyData.Split(","c)

                sInsert = "INSERT INTO [label.dbf] ("
                sSelect = "SELECT "


                ' Builds one INSERT ... SELECT of literal strings for Field1 to Field20, using
                ' only the first 20 split values. A missing value raises an index error that the
                ' Catch turns into an empty string, e.g. the line A,B gives Field1 'A', Field2 'B'
                ' and '' for Field3 to Field20.
                For i = 0 To 19

                    If i = 19 Then

                        Try

                            sInsert += "Field" & i + 1 & ")"
                            sSelect += "'" & fields(i).Replace("'", "''") & "'"

                        Catch ex As Exception
                            sSelect += "''"

                        End Try

                    Else

                        Try

                            sInsert += "Field" & i + 1 & ", "
                            sSelect += "'" & fields(i).Replace("'", "''") & "', "

                        Catch ex As Exception
                            sSelect += "'', "

                        End Try

                    End If

                Next

                oLocalDBCmd.SelectCommand.CommandText = sInsert & vbCrLf & sSelect
                oLocalDBCmd.SelectCommand.CommandType = System.Data.CommandType.Text

                Try
                    ' Open throws while the connection is still open from the delete step, so this
                    ' empty Catch lets every insert reuse that connection.
                    oLocalDBCmd.SelectCommand.Connection.Open()
                Catch ex As Exception
                End Try
                Try
                    oLocalDBCmd.SelectCommand.ExecuteNonQuery()
                Catch ex As Exception
                    file.Close()
                    oLocalDBCmd.SelectCommand.Connection.Close()
                    modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString)
                    Exit Sub

                End Try


            Loop

            file.Close()

            oLocalDBCmd.SelectCommand.Connection.Close()

        Catch ex As Exception

            file.Close()
            oLocalDBCmd.SelectCommand.Connection.Close()
            modStartUp.ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString)

        End Try

    End Sub


End Class
