' Rebuilds the shared DataSet ds from the database and the file system, and points each matching
' DataView field at its table so the rest of the class can work through the views. LoadDataViews
' clears the old relations, constraints and tables. It then reuses the select command of the
' single adapter da to fill each table from a stored procedure, repairing some data on the way and
' writing it back through the class's Save methods. It also builds name-only tables from directory
' listings and adds a machines table read from an XML file. LoadKnowledges, LoadDoits and
' LoadPosts can also be called alone to refresh their lists, but the first two read folder paths
' from the first row of dvSystemDefaults, so LoadDataViews must have filled that view first.
' LoadSequenceTasks fills the SequenceTasks array from text files that sit beside the post files.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Data.OleDb
Imports Microsoft.SqlServer.Server

Partial Public Class clsData

#Region " Utilities and Support Classes"

#End Region

#Region " DataSet Definition and Datatables "

#Region " DataViews "

#End Region

#End Region

    ''' <summary>
    ''' The tables are reloaded in a fixed order. SystemDefaults must be filled before the folder
    ''' checks and LoadKnowledges/LoadDoits read it, and the orphan cleanup must run before
    ''' PartRecords is filled.
    ''' </summary>
    Public Sub LoadDataViews()
        Try
            ' Relations and constraints are removed before Tables.Clear because a DataSet will not
            ' drop tables that relations or constraints still tie together. The inner Try ignores
            ' the error raised when those tables do not exist yet, as on the first call.
            ds.Relations.Clear()
            Try
                ds.Tables("PartRecords").Constraints.Clear()
                ds.Tables("TagVars").Constraints.Clear()
            Catch ex As Exception

            End Try
            ds.Tables.Clear()  'Clear all the tables before refilling

            ' Every fill below reuses this one command object, changing CommandText and
            ' CommandType before each Fill. Fill opens and closes the connection itself when it
            ' finds it closed.
            With da.SelectCommand
                .CommandText = "spGetAuditTrails"
                .CommandType = CommandType.StoredProcedure
                ' Only this first fill is guarded. A SqlException is taken to mean the server is
                ' unreachable and ends the load before any other table is filled. Any other error
                ' is shown and loading continues.
                Try
                    da.Fill(ds, "AuditTrails")
                Catch exsql As SqlException
                    MessageBox.Show("Unable to connect to the SQL Database Server.  Confirm the server is running." & vbCrLf & vbCrLf & _
                                    "If this computer was recently turned on, it may take a few minutes for the server to start.  Try restarting Automation again." & vbCrLf & vbCrLf & _
                                    "Please record and forward important diagnostic displayed below:" & vbCrLf & vbCrLf & _
                                    exsql.Message, _
                                    "Router-SELTEVIA Automation Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Catch ex As Exception
                    MessageBox.Show("ERROR: " & ex.ToString)
                End Try

                dvAuditTrails = New DataView
                dvAuditTrails.Table = ds.Tables("AuditTrails")

                .CommandText = "spGetBatchedJobs"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "BatchedJobs")
                dvBatchedJobs = New DataView
                dvBatchedJobs.Table = ds.Tables("BatchedJobs")

                .CommandText = "spGetBatchLists"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "BatchLists")
                dvBatchLists = New DataView
                dvBatchLists.Table = ds.Tables("BatchLists")

                .CommandText = "spGetDefaultDynVars"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "DefaultDynVars")
                dvDefaultDynVars = New DataView
                dvDefaultDynVars.Table = ds.Tables("DefaultDynVars")

                .CommandText = "spGetDynVars"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "DynVars")
                dvDynVars = New DataView
                dvDynVars.Table = ds.Tables("DynVars")

                .CommandText = "spGetExcLayers"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "ExcLayers")
                dvExcLayers = New DataView
                dvExcLayers.Table = ds.Tables("ExcLayers")

                .CommandText = "spGetFolderStructures"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "FolderStructures")
                dvFolderStructures = New DataView
                dvFolderStructures.Table = ds.Tables("FolderStructures")
                ' The filter narrows the view to the BatchJobs folder row, so the count below
                ' tells whether that folder exists.
                dvFolderStructures.RowFilter = "FolderName = 'BatchJobs'"

                'Build BatchJobs folder if it doesn't exist:
                If dvFolderStructures.Count = 0 Then
                    'Create the BatchJobs folder, add to FolderStructures table and save to database:
                    Dim drFolder As DataRow = ds.Tables("FolderStructures").NewRow
                    ' A missing folder is created as a top-level row (Level 1, empty parent) and
                    ' written to the database by SaveFolderStructure. Its GUID is then kept in
                    ' Defaults.
                    drFolder("FolderGUID") = Utilities.ReturnGUID
                    drFolder("FolderName") = "BatchJobs"
                    drFolder("FolderDesc") = "Router-SELTEVIA Automation folder that contains the batched jobs"
                    drFolder("CreateDate") = Now.ToShortDateString
                    drFolder("SubordinateTo") = ""
                    drFolder("Level") = 1
                    ds.Tables("FolderStructures").Rows.Add(drFolder)
                    SaveFolderStructure()
                    Defaults.BatchJobFolderGUID = drFolder("FolderGUID")
                Else
                    ' If several rows match, the first one in the view's order is used.
                    Defaults.BatchJobFolderGUID = dvFolderStructures(0)("FolderGUID")
                End If
                ' Clearing the filter gives other code using this view the whole table again.
                dvFolderStructures.RowFilter = ""

                .CommandText = "spGetIncLayers"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "IncLayers")
                dvIncLayers = New DataView
                dvIncLayers.Table = ds.Tables("IncLayers")

                .CommandText = "spGetJobDefaults"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "JobDefaults")
                dvJobDefaults = New DataView
                dvJobDefaults.Table = ds.Tables("JobDefaults")

                .CommandText = "spGetJobRecords"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "JobRecords")
                dvJobRecords = New DataView
                dvJobRecords.Table = ds.Tables("JobRecords")

                .CommandText = "spGetLabelCaptions"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "LabelCaptions")
                dvLabelCaptions = New DataView
                dvLabelCaptions.Table = ds.Tables("LabelCaptions")

                .CommandText = "spGetLabels"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "labels")
                dvLabels = New DataView
                dvLabels.Table = ds.Tables("labels")

                .CommandText = "spGetLimitCheckerResults"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "LimitCheckerResults")
                dvLimitCheckerResults = New DataView
                dvLimitCheckerResults.Table = ds.Tables("LimitCheckerResults")

                .CommandText = "spGetLogEntries"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "LogEntries")
                dvLogEntries = New DataView
                dvLogEntries.Table = ds.Tables("LogEntries")

                .CommandText = "spGetMatCrossRefs"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "MatCrossRefs")
                dvMatCrossRefs = New DataView
                dvMatCrossRefs.Table = ds.Tables("MatCrossRefs")

                .CommandText = "spGetMaterials"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "Materials")
                dvMaterials = New DataView
                dvMaterials.Table = ds.Tables("Materials")
                dvMaterials.RowFilter = ""

                .CommandText = "spGetMergedJobs"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "MergedJobs")
                dvMergedJobs = New DataView
                dvMergedJobs.Table = ds.Tables("MergedJobs")

                .CommandText = "spGetMergeLists"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "MergeLists")
                dvMergeLists = New DataView
                dvMergeLists.Table = ds.Tables("MergeLists")

                .CommandText = "spGetOutsideLayers"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "OutsideLayers")
                dvOutsideLayers = New DataView
                dvOutsideLayers.Table = ds.Tables("OutsideLayers")
                ' Rows with Priority 0 or null count as unranked. If any exist, every row, not
                ' only the unranked ones, is renumbered 1..n in the view's current order and
                ' saved. Example: priorities 3, 0, 1 become 1, 2, 3.
                dvOutsideLayers.RowFilter = "Priority = 0 OR Priority IS NULL"
                If dvOutsideLayers.Count > 0 Then
                    dvOutsideLayers.RowFilter = ""
                    For i = 0 To dvOutsideLayers.Count - 1
                        dvOutsideLayers(i)("Priority") = i + 1
                    Next
                    SaveOutsideLayer()
                End If
                dvOutsideLayers.RowFilter = ""

                ' Part rows whose job no longer exists are deleted in the database before
                ' PartRecords is filled. ExecuteNonQuery needs an open connection, unlike Fill, so
                ' it is opened here. Finally closes it even if the statement fails, so the later
                ' Fill calls find it closed as before.
                .CommandText = "DELETE FROM PartRecord WHERE JobGUID NOT IN (SELECT JobGUID FROM JobRecord)"
                .CommandType = CommandType.Text
                .Connection.Open()
                Try
                    .ExecuteNonQuery()
                Finally
                    .Connection.Close()
                End Try

                ' Part rows with no material get Defaults.DeletedMaterialId. That value is joined
                ' straight into the SQL text, so it must be set by the time this runs.
                .CommandText = "UPDATE PartRecord SET MaterialId = " & Defaults.DeletedMaterialId & " WHERE MaterialId IS NULL"
                .CommandType = CommandType.Text
                .Connection.Open()
                Try
                    .ExecuteNonQuery()
                Finally
                    .Connection.Close()
                End Try

                .CommandText = "spGetPartRecords"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "PartRecords")
                dvPartRecords = New DataView
                dvPartRecords.Table = ds.Tables("PartRecords")

                .CommandText = "spGetReservedWords"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "ReservedWords")
                dvReservedWords = New DataView
                dvReservedWords.Table = ds.Tables("ReservedWords")

                .CommandText = "spGetScrap"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "Scraps")
                dvScraps = New DataView
                dvScraps.Table = ds.Tables("Scraps")

                .CommandText = "spGetSystemDefaults"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "SystemDefaults")
                dvSystemDefaults = New DataView
                dvSystemDefaults.Table = ds.Tables("SystemDefaults")

                .CommandText = "spGetTagVars"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "TagVars")
                dvTagVars = New DataView
                dvTagVars.Table = ds.Tables("TagVars")

                .CommandText = "spGetUserButtons"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "UserButtons")
                dvUserButtons = New DataView
                dvUserButtons.Table = ds.Tables("UserButtons")

                .CommandText = "spGetWizFormats"
                .CommandType = CommandType.StoredProcedure
                da.Fill(ds, "WizFormats")
                dvWizFormats = New DataView
                dvWizFormats.Table = ds.Tables("WizFormats")
                ' Sorting by name and then by ID places rows with equal names next to each other,
                ' lowest ID first.
                dvWizFormats.Sort = "FormatName, FormatID ASC"

                Dim blnChange As Boolean
                ' Walking backward, each row is compared with the one after it, and the earlier
                ' row is deleted when the names match. A deleted row drops out of the view, so the
                ' next comparison meets the survivor. Example: A/1, A/4, A/7 gives i=1, which
                ' deletes A/4, then i=0 compares A/1 with A/7 and deletes A/1, leaving A/7. With
                ' fewer than two rows the loop does not run.
                For i = dvWizFormats.Count - 2 To 0 Step -1
                    If dvWizFormats(i + 1)("FormatName") = dvWizFormats(i)("FormatName") Then
                        dvWizFormats(i).Delete()
                        blnChange = True
                    End If
                Next
                If blnChange = True Then SaveWizFormat()

                ' These two tables get a single Name column and no rows here. They are attached to
                ' the existing view objects rather than new ones.
                ds.Tables.Add("PrimaryKnows")
                ds.Tables("PrimaryKnows").Columns.Add("Name")
                dvPrimaryKnows.Table = ds.Tables("PrimaryKnows")

                ds.Tables.Add("SecondaryKnows")
                ds.Tables("SecondaryKnows").Columns.Add("Name")
                dvSecondaryKnows.Table = ds.Tables("SecondaryKnows")

                ' GetSetting reads the Visual Basic registry settings for the current user and
                ' returns "99" when the value is absent.
                Defaults.AcadVersion = GetSetting("Mac2Code", "ACADVersion", "CurVer", "99")

                ' This folder must exist. Without it loading stops here, before the knowledge,
                ' DOIT, post and machine lists are built.
                If My.Computer.FileSystem.DirectoryExists("C:\Router-SELTEVIA\Automation") = True Then
                    Defaults.zalnenixPath = "C:\Router-SELTEVIA\Automation"
                Else
                    MessageBox.Show("Path 'C:\Router-SELTEVIA\Automation' does not exist." & vbCrLf & vbCrLf & _
                                    "It must be added prior to starting Automation.", "Router-SELTEVIA Automation", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                ' Indexing row 0 requires SystemDefaults to return at least one row. A missing
                ' folder only shows a warning, and loading continues so the user can correct it in
                ' the settings.
                If My.Computer.FileSystem.DirectoryExists(dvSystemDefaults(0)("KnwDwgDir")) = True Then
                    Defaults.KnwDwgDir = dvSystemDefaults(0)("KnwDwgDir")
                Else
                    MessageBox.Show("Path '" & dvSystemDefaults(0)("KnwDwgDir") & "' does not exist." & vbCrLf & vbCrLf & _
                                    "When Router-SELTEVIA Automation opens go to File -> Settings and select the System Folders tab to select the correct Knowledge Drawing folder.", "Router-SELTEVIA Automation", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                ' RcimLoc must be set before the posts loop below, which lists its ncpost
                ' subfolder.
                Defaults.RcimLoc = "C:\Router-SELTEVIA"
                If My.Computer.FileSystem.DirectoryExists(dvSystemDefaults(0)("DOITFileDir")) = True Then
                    Defaults.DOITFileDir = dvSystemDefaults(0)("DOITFileDir")
                Else
                    MessageBox.Show("Path '" & dvSystemDefaults(0)("DOITFileDir") & "' does not exist." & vbCrLf & vbCrLf & _
                                    "When Router-SELTEVIA Automation opens go to File -> Settings and select the System Folders tab to select the correct DOIT File folder.", "Router-SELTEVIA Automation", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                ' Both methods read their folder paths from dvSystemDefaults again and skip the
                ' listing when the folder is missing, leaving an empty list.
                LoadKnowledges()
                LoadDoits()

                ds.Tables.Add("Posts")
                ds.Tables("Posts").Columns.Add("Name")
                dvPosts.Table = ds.Tables("Posts")
                Dim myDrRow As DataRow
                Dim strFile As String
                ' Mid is 1-based, so Mid(strFile, Length - 3) takes the last four characters.
                ' Example: "X.$pp" has length 5, so Mid from position 2 gives ".$pp", which UCase
                ' turns into ".$PP" and the file is kept.
                For Each strFile In System.IO.Directory.GetFiles(Defaults.RcimLoc & "\ncpost")
                    If UCase(Mid(strFile, strFile.Length - 3)) = ".$PP" Then
                        myDrRow = ds.Tables("Posts").NewRow
                        myDrRow("Name") = Utilities.GetPartNameFromPath(strFile)
                        ds.Tables("Posts").Rows.Add(myDrRow)
                    End If
                Next
                LoadACADList()
            End With

            ' The first table in the XML file is renamed and a copy is added, because a DataTable
            ' can belong to only one DataSet at a time.
            Dim dsGetMachines As New DataSet
            Dim dtMachines As New DataTable
            dsGetMachines.ReadXml("C:\Router-SELTEVIA\ncpost\Machines.XML")
            dtMachines = dsGetMachines.Tables(0)
            dtMachines.TableName = "Machines"
            ds.Tables.Add(dtMachines.Copy)
            dvMachines = New DataView
            dvMachines.Table = ds.Tables("Machines")

            dsGetMachines = Nothing
            dtMachines = Nothing
        Catch ex As Exception
            MessageBox.Show("ERROR in LoadDataViews:" & vbCrLf & ex.ToString)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The Knowledges table is rebuilt from the drawing file names. Adding the table or the column
    ''' throws when it already exists, and those errors are ignored. The same steps therefore work
    ''' on the first call and on a reload.
    ''' </summary>
    Public Sub LoadKnowledges()
        Try
            ' On the first call both lines throw because the table does not exist yet, and this is
            ' ignored. On a reload they empty the rows before the folder is listed again.
            ds.Tables("Knowledges").Clear()
            dvKnowledges.Table.Clear()
        Catch ex As Exception

        End Try

        Dim strFile As String
        Try
            ds.Tables.Add("Knowledges")
        Catch ex As Exception

        End Try
        Try
            ds.Tables("Knowledges").Columns.Add("Name")
        Catch ex As Exception

        End Try

        dvKnowledges.Table = ds.Tables("Knowledges")
        If My.Computer.FileSystem.DirectoryExists(dvSystemDefaults(0)("KnwDwgDir")) = True Then
            Defaults.KnwDwgDir = dvSystemDefaults(0)("KnwDwgDir")
            Dim myDrRow As DataRow
            For Each strFile In System.IO.Directory.GetFiles(dvSystemDefaults(0)("KnwDwgDir"))
                ' Only files ending in .DWG, in any case, are kept. Names come from
                ' Utilities.GetPartNameFromPath and the view is sorted by Name.
                If UCase(Mid(strFile, strFile.Length - 3)) = ".DWG" Then
                    myDrRow = ds.Tables("Knowledges").NewRow
                    myDrRow("Name") = Utilities.GetPartNameFromPath(strFile)
                    ds.Tables("Knowledges").Rows.Add(myDrRow)
                End If
            Next
            dvKnowledges.Sort = "Name"
        End If

    End Sub

    ''' <summary>
    ''' Builds the Doits list with the same create-or-clear pattern as LoadKnowledges. It has no
    ''' extension filter: every file is listed except those whose name starts with "AN-".
    ''' </summary>
    Public Sub LoadDoits()
        Try
            ds.Tables("Doits").Clear()
            dvDOITs.Table.Clear()
        Catch ex As Exception

        End Try

        Dim strFile As String
        Try
            ds.Tables.Add("Doits")
        Catch ex As Exception

        End Try
        Try
            ds.Tables("Doits").Columns.Add("Name")
        Catch ex As Exception

        End Try

        dvDOITs.Table = ds.Tables("Doits")
        If My.Computer.FileSystem.DirectoryExists(dvSystemDefaults(0)("DOITFileDir")) = True Then
            Defaults.DOITFileDir = dvSystemDefaults(0)("DOITFileDir")
            Dim myDrRow As DataRow
            For Each strFile In System.IO.Directory.GetFiles(dvSystemDefaults(0)("DOITFileDir"))
                If strFile.Length > 3 Then
                    ' The "AN-" test applies to the file name alone, not the full path, and
                    ' ignores case.
                    If UCase(Left(IO.Path.GetFileName(strFile), 3)) <> "AN-" Then
                        myDrRow = ds.Tables("Doits").NewRow
                        myDrRow("Name") = Utilities.GetPartNameFromPath(strFile)
                        ds.Tables("Doits").Rows.Add(myDrRow)
                    End If
                End If
            Next
            dvDOITs.Sort = "Name"
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the posts list with the same create-or-clear pattern and the same .$PP filter as
    ''' the loop in LoadDataViews. Here the folder is checked first, and nothing is listed when it
    ''' is missing.
    ''' </summary>
    Public Sub LoadPosts()
        Try
            ds.Tables("Posts").Clear()
            dvPosts.Table.Clear()
        Catch ex As Exception

        End Try

        Dim strFile As String
        Try
            ds.Tables.Add("Posts")
        Catch ex As Exception

        End Try
        Try
            ds.Tables("Posts").Columns.Add("Name")
        Catch ex As Exception

        End Try

        dvPosts.Table = ds.Tables("Posts")
        If My.Computer.FileSystem.DirectoryExists(Defaults.RcimLoc & "\ncpost") = True Then
            Dim myDrRow As DataRow
            For Each strFile In System.IO.Directory.GetFiles(Defaults.RcimLoc & "\ncpost")
                If UCase(Mid(strFile, strFile.Length - 3)) = ".$PP" Then
                    myDrRow = ds.Tables("Posts").NewRow
                    myDrRow("Name") = Utilities.GetPartNameFromPath(strFile)
                    ds.Tables("Posts").Rows.Add(myDrRow)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' For each .$PP file that has a matching .TSL file, this fills one row of SequenceTasks.
    ''' Column 0 holds the post file name, column 1 the TSL name, and columns 2 onward the task
    ''' names. index advances only when the TSL file exists, so filled rows stay packed. Both
    ''' indexes must stay within the bounds of the array.
    ''' </summary>
    Public Sub LoadSequenceTasks()
        Dim directoryPath As String = My.Application.Info.DirectoryPath
        Dim fileInfo As System.IO.FileInfo
        Dim index As Integer
        Dim subIndex As Integer
        Dim seqTskFileName As String
        Dim pieces() As String
        Dim sr As System.IO.StreamReader
        Dim strline As String
        Dim lastTrim As String

        pieces = directoryPath.Split("\"c)

        index = 0

        For Each seqTskFileName In My.Computer.FileSystem.GetFiles("c:\Router-SELTEVIA\ncpost")

            fileInfo = New System.IO.FileInfo(seqTskFileName)

            If fileInfo.Extension.ToUpper = ".$PP" Then
                subIndex = 0
                SequenceTasks(index, subIndex) = fileInfo.Name
                subIndex = 1
                ' The uppercased name has every "$PP" replaced. Example: "Mill.$pp" becomes
                ' "MILL.TSL".
                SequenceTasks(index, subIndex) = fileInfo.Name.ToUpper.Replace("$PP", "TSL")

                If My.Computer.FileSystem.FileExists("c:\Router-SELTEVIA\ncpost\" & SequenceTasks(index, subIndex)) = True Then
                    sr = New System.IO.StreamReader("c:\Router-SELTEVIA\ncpost\" & SequenceTasks(index, subIndex))
                    Try

                    ' Lines are trimmed and uppercased before the compare. The file must contain
                    ' the marker line: reading past its end raises an exception, which passes
                    ' through after Finally closes the reader.
                    Do
                        strline = sr.ReadLine.ToUpper.Trim
                    Loop Until strline = "(SETQ SEQ_SORT_TASKS"

                    ' The line right after the marker is skipped without being checked.
                    sr.ReadLine()
                    lastTrim = ""

                    ' Only a line that directly follows a "(LIST" line is kept, with quotes and
                    ' the "SEQ_SORT - " prefix removed. Example: "(LIST" then "\"SEQ_SORT -
                    ' DRILL\"" stores DRILL in column 2. Reading stops at ";#END_SORT_TASKS".
                    subIndex = 2
                    Do
                        strline = sr.ReadLine.ToUpper.Trim
                        If strline.ToUpper = ";#END_SORT_TASKS" Then Exit Do
                        If lastTrim = "(LIST" Then
                            SequenceTasks(index, subIndex) = strline.Replace("""", "").Replace("SEQ_SORT - ", "")
                            subIndex += 1
                        End If
                        lastTrim = strline
                    Loop

                    Finally
                        sr.Close()
                    End Try
                    index += 1
                End If
            End If

        Next


    End Sub

End Class
