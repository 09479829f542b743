' Moves job and lookup data between a SQL Server database and the class's shared DataSet ds and
' its DataViews, and reads a few facts about the local machine. Most loaders reuse the shared
' adapter da and its SelectCommand: each sets the command text and parameters, fills a named table
' in ds, points a fresh DataView at it and clears the parameters afterward. Writers use the shared
' cmdQuery with a new connection for each call or row. GetJobData loads part records before tagged
' variables, because the tagged-variable query is built from the PartGUIDs it has just loaded.
' GetTaggedVars expects the TagVars table to be in ds already, for example from an earlier
' GetJobData call. The remaining helpers read the registry, the installed UI culture, the assembly
' version and two local text files.
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Data.OleDb


Partial Public Class clsData

    ''' <summary>
    ''' Settings parsed by GetPostInfo from one post file; Found becomes True only when a NESTCORNER
    ''' line was seen, and the other fields keep their defaults when their lines are absent.
    ''' </summary>
    Private Structure PostInfo
        Dim NestingStart As Integer
        Dim SheetOrigin As Integer
        Dim NCCodeExtension As String
        Dim Found As Boolean
    End Structure

    ''' <summary>
    ''' Because this is a Structure, assigning it copies every field, so editing a copy leaves the
    ''' source unchanged.
    ''' </summary>
    Public Structure rcDefaults
        Dim AcadPrinter As String
        Dim AcadVersion As Integer
        Dim AddPart_LastPath As String
        Dim AddPart_LastType As Byte 'had to use this to keep compatibility with rc32jobcopy 10/03/2011
        Dim BatchJobFolderGUID As String
        Dim DeletedMaterialId As Long
        Dim DOITFileDir As String
        Dim KnwDwgDir As String
        Dim zalnenixPath As String
        Dim RcimLoc As String
        Dim LanguageId As Integer
        Dim FileDia As Integer ' default file dia for creating part WS 07/18/12
        Dim CmdDia As Integer
    End Structure

    ''' <summary>
    ''' Sends pending edits in dvWizFormats to the database in three passes (updates, then inserts,
    ''' then deletes), switching RowStateFilter so each pass sees only rows in that state.
    ''' </summary>
    Public Sub SaveWizFormat()

        ' Guess what we need another save sub.  This one handles the 
        ' wizard table where the format definitions are stored.

        Dim Iter As Integer

        ' Only rows whose current values differ from their originals appear here; newly added rows
        ' are kept for the insert pass.
        dvWizFormats.RowStateFilter = DataViewRowState.ModifiedCurrent
        cmdQuery.Connection = New SqlConnection(strConn)
        cmdQuery.Connection.Open()
        Try

        ' Update existing Wizard Parts

        For Iter = 0 To dvWizFormats.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spUpdateWizFormat"
            cmdQuery.Parameters.Clear()

            param = New SqlParameter("@FormatId", SqlDbType.BigInt)
            param.Value = dvWizFormats.Item(Iter)("FormatId")
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@FormatName", SqlDbType.VarChar)
            param.Value = dvWizFormats.Item(Iter)("FormatName").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@FormatSpec", SqlDbType.VarChar)
            param.Value = dvWizFormats.Item(Iter)("FormatSpec").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@MaterialFormat", SqlDbType.Bit)
            param.Value = dvWizFormats.Item(Iter)("MaterialFormat")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()

        Next Iter

        ' Insert New Wizard Parts

        dvWizFormats.RowStateFilter = DataViewRowState.Added

        For Iter = 0 To dvWizFormats.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spInsertWizFormat"
            cmdQuery.Parameters.Clear()

            param = New SqlParameter("@FormatName", SqlDbType.VarChar)
            param.Value = dvWizFormats.Item(Iter)("FormatName").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@FormatSpec", SqlDbType.VarChar)
            param.Value = dvWizFormats.Item(Iter)("FormatSpec").ToString
            cmdQuery.Parameters.Add(param)

            param = New SqlParameter("@MaterialFormat", SqlDbType.Bit)
            param.Value = dvWizFormats.Item(Iter)("MaterialFormat").ToString
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()

        Next Iter

        ' Delete Removed Formats

        dvWizFormats.RowStateFilter = DataViewRowState.Deleted

        ' Under the Deleted filter the view exposes each row's original values, which is why
        ' FormatId can still be read from a removed row.
        For Iter = 0 To dvWizFormats.Count - 1
            cmdQuery.CommandType = CommandType.StoredProcedure
            cmdQuery.CommandText = "spDeleteWizFormat"
            cmdQuery.Parameters.Clear()

            param = New SqlParameter("@FormatId", SqlDbType.BigInt)
            param.Value = dvWizFormats.Item(Iter)("FormatId")
            cmdQuery.Parameters.Add(param)

            cmdQuery.ExecuteNonQuery()

        Next Iter

        ' Clean up

        Finally
            cmdQuery.Connection.Close()
            cmdQuery.Connection.Dispose()
        End Try
        ' These lines run only when every call succeeded; after an exception the changes stay
        ' pending, so a later call sends them again.
        dvWizFormats.RowStateFilter = DataViewRowState.CurrentRows
        ' AcceptChanges marks every row Unchanged and drops deleted rows, so the next save sends
        ' only newer edits.
        ds.Tables("WizFormats").AcceptChanges()

    End Sub

    ''' <summary>
    ''' Single quotes are doubled so a name like O'Brien yields the valid filter Word = 'O''Brien'.
    ''' </summary>
    Public Function IsReservedWord(ByVal strVariable As String) As Boolean

        With dvReservedWords
            .RowFilter = "Word = '" & strVariable.Replace("'", "''") & "'"

            If .Count > 0 Then
                IsReservedWord = True
            Else
                IsReservedWord = False
            End If

            ' The filter is reset to empty, not restored, so any filter set on dvReservedWords
            ' before the call is lost.
            .RowFilter = ""

        End With

    End Function


    Public Function ReturnVersion() As String
        ReturnVersion = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision

    End Function
    ' returns the availibe acad installed currently on the pc
    ' the lookup is done via listing the availible installed paths
    Public Function LoadACADList() As DataTable
        ' Builds a two-column table listing the program versions found under HKEY_CURRENT_USER,
        ' each with a string Id from "5" to "10", and stores it in ds as "Acad".
        Dim acadListTable As New DataTable
        Dim acadListTableRow As DataRow
        ' build the data table
        With acadListTable
            .TableName = "Acad"
            .Columns.Add("AcadVersion", GetType(String))
            .Columns.Add("Id", GetType(String))
        End With
        ' A DataSet cannot hold two tables with the same name, so an earlier "Acad" table is
        ' removed before this one is added.
        If ds.Tables.Contains("Acad") Then ds.Tables.Remove("Acad")
        ds.Tables.Add(acadListTable)
        ' now determine if acad size is a match
        ' acad 2007 is r17.0
        If SubKeyExists("SOFTWARE\AutoDesk\AutoCAD\R17.0") Then
            acadListTableRow = acadListTable.NewRow
            acadListTableRow.Item("AcadVersion") = "AutoCAD 2007"
            acadListTableRow.Item("Id") = "5"
            acadListTable.Rows.Add(acadListTableRow)
        End If
        Microsoft.Win32.Registry.CurrentUser.Close()
        If SubKeyExists("SOFTWARE\AutoDesk\AutoCAD\R17.1") Then
            acadListTableRow = acadListTable.NewRow
            acadListTableRow.Item("AcadVersion") = "AutoCAD 2008"
            acadListTableRow.Item("Id") = "6"
            acadListTable.Rows.Add(acadListTableRow)
        End If
        Microsoft.Win32.Registry.CurrentUser.Close()
        If SubKeyExists("SOFTWARE\AutoDesk\AutoCAD\R17.2") Then
            acadListTableRow = acadListTable.NewRow
            acadListTableRow.Item("AcadVersion") = "AutoCAD 2009"
            acadListTableRow.Item("Id") = "7"
            acadListTable.Rows.Add(acadListTableRow)
        End If
        Microsoft.Win32.Registry.CurrentUser.Close()

        ' Each registry key that exists adds one row, in ascending order; if only R17.2 and R18.2
        ' exist, the table holds Ids "7" and "10".
        If SubKeyExists("SOFTWARE\AutoDesk\AutoCAD\R18.0") Then
            acadListTableRow = acadListTable.NewRow
            acadListTableRow.Item("AcadVersion") = "AutoCAD 2010"
            acadListTableRow.Item("Id") = "8"
            acadListTable.Rows.Add(acadListTableRow)
        End If
        Microsoft.Win32.Registry.CurrentUser.Close()
        ' get rc'u version
        Dim rcimver As Integer = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\RCIMInstallInfo", "RC2011", 0)
        ' *********rc2011 adding code 05/17/2010
        If rcimver = 1 Then

            ' acad 2011 is r18.1
            If SubKeyExists("SOFTWARE\AutoDesk\AutoCAD\R18.1") Then
                acadListTableRow = acadListTable.NewRow
                acadListTableRow.Item("AcadVersion") = "AutoCAD 2011"
                acadListTableRow.Item("Id") = "9"
                acadListTable.Rows.Add(acadListTableRow)
            End If
            Microsoft.Win32.Registry.CurrentUser.Close()
        End If ' check for later Rc ver

        ' acad 2012 is r18.2
        If SubKeyExists("SOFTWARE\AutoDesk\AutoCAD\R18.2") Then
            acadListTableRow = acadListTable.NewRow
            acadListTableRow.Item("AcadVersion") = "AutoCAD 2012"
            acadListTableRow.Item("Id") = "10"
            acadListTable.Rows.Add(acadListTableRow)
        End If
        Microsoft.Win32.Registry.CurrentUser.Close()
        Return acadListTable
    End Function

    ''' <summary>
    ''' OpenSubKey returns Nothing for a missing key; Using disposes the key when one is found.
    ''' </summary>
    Private Function SubKeyExists(ByVal psKeyPath As String) As Boolean
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(psKeyPath)
            Return key IsNot Nothing
        End Using
    End Function


    ''' <summary>
    ''' Each Fill appends to an existing table, so each table is cleared first to avoid duplicate
    ''' rows from an earlier job.
    ''' </summary>
    Public Sub GetJobData(ByVal JobGUID As String)

        ' Loads the dynamic variables, log entries, part records and tagged variables of a job.

        Dim PartGUID As String
        Dim Exp As Exception
        Dim iter As Integer
        Dim cmd As SqlCommand

        With da

            cmd = .SelectCommand
            cmd.Parameters.Clear()
            ' A Nothing JobGUID is sent as an empty string; the parameter stays attached for all
            ' four queries.
            cmd.Parameters.AddWithValue("@JobGUID", If(JobGUID, ""))

            'change so these are cleared from dataset 1/23/2006
            Try
                ' On the first load the table or the view may not exist yet, and the empty Catch
                ' absorbs the resulting error.
                ds.Tables("DynVars").Clear()
                dvDynVars.Table.Clear()
            Catch Exp
            End Try

            cmd.CommandText = "SELECT * FROM DynVars WHERE JobGUID = @JobGUID"
            cmd.CommandType = CommandType.Text
            .Fill(ds, "DynVars")
            dvDynVars = New DataView()
            dvDynVars.Table = ds.Tables("DynVars")

            Try
                ds.Tables("LogEntries").Clear()
                dvLogEntries.Table.Clear()
            Catch Exp
            End Try

            cmd.CommandText = "SELECT * FROM LogEntry WHERE JobGUID = @JobGUID"
            cmd.CommandType = CommandType.Text
            .Fill(ds, "LogEntries")
            dvLogEntries = New DataView()
            dvLogEntries.Table = ds.Tables("LogEntries")

            Try
                ds.Tables("PartRecords").Clear()
                dvPartRecords.Table.Clear()
            Catch Exp
            End Try

            cmd.CommandText = "SELECT * FROM PartRecord WHERE JobGUID = @JobGUID"
            cmd.CommandType = CommandType.Text
            .Fill(ds, "PartRecords")
            dvPartRecords = New DataView()
            dvPartRecords.Table = ds.Tables("PartRecords")

            PartGUID = "'"

            ' Builds a quoted, comma-separated IN list with quotes doubled: parts A and B give
            ' 'A', 'B', and a single part gives 'A'.
            For iter = 0 To dvPartRecords.Count - 1
                If iter = dvPartRecords.Count - 1 Then
                    PartGUID = PartGUID & dvPartRecords.Item(iter)("PartGUID").ToString.Replace("'", "''") & "'"
                Else
                    PartGUID = PartGUID & dvPartRecords.Item(iter)("PartGUID").ToString.Replace("'", "''") & "', '"
                End If

            Next

            ' With no parts the list becomes one empty literal, which keeps the IN clause
            ' syntactically valid.
            If dvPartRecords.Count = 0 Then
                PartGUID = "''"
            End If

            Try
                ds.Tables("TagVars").Clear()
                dvTagVars.Table.Clear()
            Catch Exp
            End Try

            cmd.CommandText = "SELECT * FROM TagVars WHERE PartGUID IN (" & PartGUID & ")"
            cmd.CommandType = CommandType.Text
            .Fill(ds, "TagVars")
            dvTagVars = New DataView()
            dvTagVars.Table = ds.Tables("TagVars")

            ' Parameters are cleared so later users of da.SelectCommand do not inherit @JobGUID.
            cmd.Parameters.Clear()
            cmd = Nothing

        End With

    End Sub

    ''' <summary>
    ''' Reads a post file from the fixed ncpost folder; a missing file returns a PostInfo with Found
    ''' = False.
    ''' </summary>
    Private Function GetPostInfo(ByVal strPostFile As String) As PostInfo

        Dim appPost As String
        Dim tmpPost As PostInfo
        Dim strSwitch As String
        Dim strControl As String

        tmpPost.Found = False

        appPost = "C:\Router-SELTEVIA\ncpost\" & strPostFile

        If My.Computer.FileSystem.FileExists(appPost) Then

            Dim PostFile As New System.IO.StreamReader(appPost)
            Try

            ' Read the file until it's empty.

            Do Until PostFile.EndOfStream

                strControl = PostFile.ReadLine

                ' Only lines of six or more characters are examined: "3 NESTCORNER" sets
                ' NestingStart to 3, and "NCEXT=nc" sets the extension to "nc".
                If strControl.Length > 5 Then

                    strSwitch = strControl.Substring(2)

                    If strSwitch = "NESTCORNER" Then

                        tmpPost.Found = True
                        ' The first character is converted implicitly to Integer, so a non-numeric
                        ' character raises an exception.
                        tmpPost.NestingStart = strControl.Substring(0, 1)

                    ElseIf strSwitch = "SHEETCORNER" Then

                        tmpPost.SheetOrigin = strControl.Substring(0, 1)

                    ElseIf strControl.Substring(0, 5) = "NCEXT" Then
                        tmpPost.NCCodeExtension = strControl.Substring(6)

                    End If

                End If

            Loop
            Finally
                PostFile.Close()
            End Try

        End If

        GetPostInfo = tmpPost

    End Function

    ''' <summary>
    ''' Reads the tagged-variables CSV and inserts each line through spInsertTagVars, opening and
    ''' closing a connection per line; it returns True only when every line succeeds, because
    ''' exceptions propagate.
    ''' </summary>
    Public Function BulkInsertTaggedVars(ByVal bbPartGUIDs As String) As Boolean

        Dim strControl As String
        Dim myArray() As String

        ' TagVars is emptied but kept in ds, so GetTaggedVars and dvTagVars still find the table.
        If ds.Tables.Contains("TagVars") Then ds.Tables("TagVars").Clear()

        Dim TaggedVarInput As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader("C:\Router-SELTEVIA\Automation\taggedVars.csv")
        Try

        ' Read the file until it's empty.

        Do Until TaggedVarInput.EndOfStream

            strControl = TaggedVarInput.ReadLine
            ' Each line needs at least five fields, in the order GUID, part, name, value, formula;
            ' a field containing a comma shifts the rest, and a short line raises an index error.
            myArray = strControl.Split(",")

            With cmdQuery
                .Connection = New SqlConnection(strConn)
                .Connection.Open()
                Try
                .CommandType = CommandType.StoredProcedure
                .CommandText = "spInsertTagVars"
                .Parameters.Clear()
                .Parameters.AddWithValue("@TaggedVarGUID", myArray(0))
                .Parameters.AddWithValue("@PartGUID", myArray(1))
                .Parameters.AddWithValue("@VarName", myArray(2))
                .Parameters.AddWithValue("@VarValue", myArray(3))
                .Parameters.AddWithValue("@VarFormula", myArray(4))

                .ExecuteNonQuery()
                Finally
                    .Connection.Close()
                End Try

            End With

        Loop

        Finally
            TaggedVarInput.Close()
        End Try
        TaggedVarInput = Nothing
        BulkInsertTaggedVars = True

    End Function

    ''' <summary>
    ''' Reloads TagVars for a whole job through spGetTagVars_PerJob; the table must already exist in
    ''' ds, or the Clear call fails.
    ''' </summary>
    Public Sub GetTaggedVars(ByVal JobGUID As String)

        Dim cmd As SqlCommand
        Dim param As SqlParameter

        ds.Tables("TagVars").Clear()

        param = New SqlParameter("JobGUID", SqlDbType.VarChar)
        param.Value = JobGUID

        cmd = da.SelectCommand
        cmd.CommandText = "spGetTagVars_PerJob"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Clear()
        cmd.Parameters.Add(param)

        da.Fill(ds, "TagVars")

        dvTagVars = New DataView()
        dvTagVars.Table = ds.Tables("TagVars")

        ' Parameters are cleared so the shared select command starts empty for the next caller.
        cmd.Parameters.Clear()
        cmd = Nothing


    End Sub

    'Returns a language id based on the installed UI culture
    Public Function GetLanguageId() As Integer
        Dim CultureName As String

        ' InstalledUICulture is the operating system's install language, not the current thread's
        ' culture.
        CultureName = CultureInfo.InstalledUICulture.Name
        Select Case CultureName
            Case "en-US"
                GetLanguageId = 1
            Case "zh-CN"
                GetLanguageId = 2
            Case "es-MX"
                GetLanguageId = 3
            ' Any other culture, such as "fr-FR", falls back to 1, the same Id as en-US.
            Case Else
                GetLanguageId = 1
        End Select
    End Function

    ' function to return the job with the given name in the given folder 12/07/2009
    Public Function GetjobGUIDFromFolderGUID(ByVal psFolderGUID As String, ByVal psJobName As String) As String
        Dim ls_Jobguid As String = ""
        ' A local DataSet keeps this lookup from adding a table to the shared ds.
        Dim myDataSet As New DataSet

        With da
            With .SelectCommand
                .CommandText = "SELECT * FROM JobRecord WHERE JobName = @JobName and FolderGUID=@FolderGUID"
                .CommandType = CommandType.Text
                .Parameters.Clear()
                ' Nothing arguments are sent as empty strings.
                .Parameters.AddWithValue("@JobName", If(psJobName, ""))
                .Parameters.AddWithValue("@FolderGUID", If(psFolderGUID, ""))
                da.Fill(myDataSet, "JobRecords")
                .Parameters.Clear()
                If myDataSet.Tables.Count > 0 Then
                    Dim WorkTable As DataTable = myDataSet.Tables(0)
                    If WorkTable.Rows.Count > 0 Then
                        Dim WorkRow As DataRow = WorkTable.Rows.Item(0)
                        ls_Jobguid = WorkRow.Item("JobGUID").ToString

                    End If
                End If
            End With
        End With

        Return ls_Jobguid
    End Function

    ''' <summary>
    ''' Checks the rows that dvDynVars already holds, which normally come from the last GetJobData
    ''' call; the caller's RowFilter is saved and restored around the check.
    ''' </summary>
    Public Function DynVarExists(ByVal psJobGUID As String, ByVal psVarName As String) As Boolean
        Dim ls_filter As String = dvDynVars.RowFilter
        Dim varRecord As System.Data.DataRowView
        dvDynVars.RowFilter = "DynVarName = '" & psVarName.Replace("'", "''") & "'"
        DynVarExists = False
        For Each varRecord In dvDynVars
            ' Columns are read by position: column 2 must equal the name after trimming and
            ' ignoring case, and column 1 must equal the upper-cased job GUID after the row value
            ' is trimmed.
            If varRecord.Item(2).ToString.ToUpper.Trim = psVarName.ToUpper.Trim And varRecord.Item(1).ToString.ToUpper.Trim = psJobGUID.ToString.ToUpper Then
                DynVarExists = True
            End If
        Next
        dvDynVars.RowFilter = ls_filter
    End Function

End Class
