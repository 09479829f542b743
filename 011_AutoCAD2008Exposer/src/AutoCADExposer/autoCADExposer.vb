' AutoCAD extension that, when loaded, reads a one-line job file, deletes it and starts that job:
' it applies dialog settings, subscribes to system variable changes and posts a Lisp load command.
' While the job runs, each MODEMACRO change becomes a row in SysVarChangedEntries, and
' HYPERLINKBASE set to "Quit" writes a final "Done" row and shuts AutoCAD down. Every insert goes
' through the single command and connection that Initialize builds, so Initialize must run first.
' RunJob fills strJobFields, which every insert reads.
Imports System.Windows.Forms
Imports System.Windows.Forms.DialogResult
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Drawing
Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports acApp = Autodesk.AutoCAD.ApplicationServices.Application
Namespace AutoCADExposer
Public Class autoCADExposer
    Implements IExtensionApplication

    ''' <summary>
    ''' Set when a plain status starting "Cutting" or "Parts w" arrives; cleared at each counted
    ''' marked message.
    ''' </summary>
    Private bCutMade As Boolean
    ''' <summary>
    ''' Becomes true at the first counted marked message that does not start " &lt;&amp;&gt;SYSTEM
    ''' IS WORKING ON PART".
    ''' </summary>
    Private bPartWorked As Boolean
    ''' <summary>
    ''' When true, the next marked message is skipped entirely and the flag is cleared.
    ''' </summary>
    Private bMsgHasBeenAdded As Boolean
    ''' <summary>
    ''' Field 0 is the job GUID stored with every entry; fields 1 and 2 are the FileDia and CmdDia
    ''' values.
    ''' </summary>
    Private strJobFields() As String
    ''' <summary>
    ''' The database is the default one in DBSettings.xml, the one whose SysVarChangedEntries the job
    ''' status form polls; if it is unreachable, Open fails silently and every later insert throws.
    ''' </summary>
    Private strConn As String = DefaultConnectionString()
    Public Delegate Sub SysVarChangedEH(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Its SelectCommand is the one command and connection shared by every insert in this class.
    ''' </summary>
    Dim da As New SqlClient.SqlDataAdapter
    Dim ds As New DataSet
    Private WithEvents checkInTimer As New System.Windows.Forms.Timer
    Private Const CHECK_IN_INTERVAL As Integer = 500

    Public Sub Initialize() Implements IExtensionApplication.Initialize
        da.SelectCommand = New SqlClient.SqlCommand
        da.SelectCommand.Connection = New SqlClient.SqlConnection(strConn)
        Try
            ' A failed open is ignored; later inserts then throw, and SysVarChanged shows the
            ' exception in a message box.
            da.SelectCommand.Connection.Open()
        Catch ex As System.Exception

        End Try

        If My.Computer.FileSystem.FileExists("C:\Router-SELTEVIA\Automation\job.txt") Then
            Dim reader As New StreamReader("C:\Router-SELTEVIA\Automation\job.txt")
            Dim line As String
            line = reader.ReadLine()
            reader.Close()
            ' The file is deleted before the job starts, so a later load finds no file and starts
            ' no job.
            My.Computer.FileSystem.DeleteFile("C:\Router-SELTEVIA\Automation\job.txt")
            ' An empty file makes ReadLine return Nothing, so no job starts.
            If line IsNot Nothing Then RunJob(line)

        End If

    End Sub

    Public Sub Terminate() _
           Implements Autodesk.AutoCAD.Runtime.IExtensionApplication.Terminate
    End Sub

    Public Sub SysVarChanged(ByVal sender As Object, ByVal e As Autodesk.AutoCAD.ApplicationServices.SystemVariableChangedEventArgs)
        Try

            If e.Name.ToString = "MODEMACRO" Then
                ' Trim makes both " <&>" and "<&> " match. Example: " <&>SYSTEM Sheet counter 3"
                ' sets bPartWorked, matches the 24-character prefix and is not logged, so the
                ' following marked message is skipped.
                If Trim(Mid(acApp.GetSystemVariable("MODEMACRO"), 1, 4)) = "<&>" Then
                    If Not bMsgHasBeenAdded Then
                        ' Warns about the previous part before the cut flag is reset for the next
                        ' one.
                        If Not bCutMade And bPartWorked Then AddItemToLstEntries("No Cuts where made on this part. There may be a problem", Color.Red)
                        bCutMade = False
                        If Not Left(acApp.GetSystemVariable("MODEMACRO"), 29) = " <&>SYSTEM IS WORKING ON PART" Then bPartWorked = True
                        If Not Left(acApp.GetSystemVariable("MODEMACRO"), 24) = " <&>SYSTEM Sheet counter" Then
                            ' Mid from position 5 drops the four-character marker.
                            AddItemToLstEntries(Mid(acApp.GetSystemVariable("MODEMACRO"), 5), Color.Red)
                        Else
                            bMsgHasBeenAdded = True
                        End If
                    Else
                        bMsgHasBeenAdded = False
                    End If
                Else
                    If Mid(acApp.GetSystemVariable("MODEMACRO"), 1, 7) = "Cutting" Or Mid(acApp.GetSystemVariable("MODEMACRO"), 1, 7) = "Parts w" Then bCutMade = True
                    AddItemToLstEntries(acApp.GetSystemVariable("MODEMACRO"), Color.Black)
                End If
            End If


            If e.Name.ToString = "HYPERLINKBASE" Then
                If acApp.GetSystemVariable("HYPERLINKBASE") = "Quit" Then
                    Dim cmd As SqlClient.SqlCommand = da.SelectCommand
                    cmd.CommandType = CommandType.Text
                    ' Parameters left by AddItemToLstEntries were already cleared, so this plain
                    ' text runs without them.
                    cmd.CommandText = _
                        "INSERT INTO SysVarChangedEntries (JobGUID, Description, Entry_Date_Time, Status, Color) VALUES (" & _
                        "'" & "Done" & "', '" & "Done" & "', '" & Now.ToString & "', 0, " & "'" & "Black" & "')"
                    cmd.ExecuteNonQuery()
                    ' Once closed, any further insert through this command fails.
                    cmd.Connection.Close()
                    cmd = Nothing
                    Threading.Thread.Sleep(2000)
                    ' The doubled backslashes stay literal in Visual Basic and read as single ones
                    ' inside the Lisp string.
                    acedPostCommand("(command " & Chr(34) & "_quit" & Chr(34) & " " & Chr(34) & "_Y" & Chr(34) & ") ")
                End If
            End If

        Catch ex As System.Exception
            ' The handler stays attached after an exception, so later changes are still processed.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    Public Sub RunJob(ByVal strJobLine As String)
        AddHandler acApp.SystemVariableChanged, AddressOf SysVarChanged
        strJobFields = strJobLine.Split(","c)
        Try
            ' A missing or non-numeric field skips the remaining settings, but the startup load is
            ' still posted.
            acApp.SetSystemVariable("FileDia", CInt(strJobFields(1)))
            acApp.SetSystemVariable("CmdDia", CInt(strJobFields(2)))
        Catch
        End Try

        acedPostCommand("(load " & Chr(34) & "\\router-seltevia\\automation\\startup" & Chr(34) & ") ")



    End Sub

    Private Sub AddItemToLstEntries(ByVal txt As String, ByVal col As Color)
        Dim cmd As SqlClient.SqlCommand = da.SelectCommand

        cmd.CommandType = CommandType.Text
        ' Status is always 0, and Color stores the colour's name, such as "Red".
        cmd.CommandText = _
            "INSERT INTO SysVarChangedEntries (JobGUID, Description, Entry_Date_Time, Status, Color) VALUES (" & _
            "@JobGUID, @Description, @Entry_Date_Time, 0, @Color)"
        ' Clearing first keeps parameters from an earlier call off this shared command.
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@JobGUID", strJobFields(0))
        cmd.Parameters.AddWithValue("@Description", txt)
        ' The time is stored as text in the current culture's format.
        cmd.Parameters.AddWithValue("@Entry_Date_Time", Now.ToString)
        cmd.Parameters.AddWithValue("@Color", col.Name)
        cmd.ExecuteNonQuery()
        cmd.Parameters.Clear()

        cmd = Nothing


    End Sub

    ''' <summary>
    ''' The connection string of the row flagged IsDefaultDatabase in DBSettings.xml, read as
    ''' alraLio.clsData reads it; empty when no row is flagged.
    ''' </summary>
    Private Shared Function DefaultConnectionString() As String
        Dim dt As New DataTable
        dt.ReadXmlSchema("C:\Router-SELTEVIA\Automation\bin\DBSettings.xsd")
        dt.ReadXml("C:\Router-SELTEVIA\Automation\bin\DBSettings.xml")
        For Each dr As DataRow In dt.Rows
            ' The first flagged row wins.
            If CBool(dr("IsDefaultDatabase")) Then Return CStr(dr("ConnectionString"))
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Binds the entry exported from acad.exe under that name, which queues a Lisp expression on
    ''' the command line.
    ''' </summary>
    Private Declare Auto Function acedPostCommand Lib "acad.exe" Alias "?acedPostCommand@@YAHPB_W@Z" (ByVal strExpr As String) As Integer

End Class
End Namespace
