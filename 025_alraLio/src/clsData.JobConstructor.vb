' Builds the in-memory data for one job when a clsData is created. It sets the language setting
' and then takes the connection string from the first settings row marked as the default database.
' Next it clears the shared dataset `ds` and refills it through the one shared adapter `da`.
' Shared lookup tables come from stored procedures, and job-specific tables come from text queries
' filtered on JobGUID, each wrapped in its own DataView field. Some steps depend on order: the
' BatchJobs folder and the outside-layer priorities are repaired and saved during loading, and
' orphaned PartRecord rows are deleted and null materials updated before PartRecords and TagVars
' are read. The machines table from an XML file is appended last.
Imports System.Data.SqlClient


Partial Public Class clsData

#Region "Declarations"


#End Region

#Region "Constructor"

    Public Sub New(ByVal JobGUID As String)


        ' Called before any settings are read or any tables are loaded.
        Call DBMods.CreateMachinesDB()

        ' GetSetting returns an empty string when the key is missing, so this branch runs only the
        ' first time. It stores GetLanguageId and then reads it back, so both branches end up
        ' reading LanguageId from the same registry value.
        If GetSetting("Mac2Code", "Language", "val") = "" Then
            SaveSetting("Mac2Code", "Language", "val", GetLanguageId)
            Defaults.LanguageId = GetSetting("Mac2Code", "Language", "val", "1")
        Else
            Defaults.LanguageId = GetSetting("Mac2Code", "Language", "val", "1")
        End If


        'reads connection string from dbsettings.xml file
        Dim DbSettings As New DataTable()
        ' The schema is read before the data so the columns get their declared types. Both paths
        ' are fixed, and a missing file throws here, before any database work.
        DbSettings.ReadXmlSchema("C:\Router-SELTEVIA\Automation\bin\DBSettings.xsd")
        DbSettings.ReadXml("C:\Router-SELTEVIA\Automation\bin\DBSettings.xml")


        Dim i As Integer
        ' The first row whose IsDefaultDatabase is true wins. If no row is marked, strConn keeps
        ' whatever value it already had. CBool throws if that column is DBNull.
        For i = 0 To DbSettings.Rows.Count - 1
            If CBool(DbSettings.Rows(i).Item("IsDefaultDatabase")) Then
                strConn = CStr(DbSettings.Rows(i).Item("ConnectionString"))
                Exit For
            End If
        Next
        DbSettings.Dispose()


        ' This one command object is reused for every query below. Fill opens and closes the
        ' connection itself when it is closed, so only the ExecuteNonQuery calls open it by hand.
        da.SelectCommand = New SqlCommand
        da.SelectCommand.Connection = New SqlConnection(strConn)


        'clear the dataset and dataview before you refill the table
        'otherwise, you will have reset the relationship and contstriants every time
        'the table is refilled. Also, clear the dataset before anything else 
        'otherwise you may have problems with the DynVars table when the UpdateSubfold
        'procedure is called after saving a job.
        ds.Relations.Clear()
        ' Constraints are removed before Tables.Clear. If a table does not exist yet,
        ' ds.Tables(name) returns Nothing and the NullReferenceException is swallowed.
        Try
            ds.Tables("PartRecords").Constraints.Clear()
            ds.Tables("TagVars").Constraints.Clear()
        Catch exc As Exception
            'Never mind. These tables don't exist yet, meaning the
            'constraints don't exist either
        End Try
        ' After this the dataset is empty, so each Fill below creates its table anew from the
        ' query's columns.
        ds.Tables.Clear()



        'the JobGUID is required because of its use in the construction of the
        'the TagVars SELECT statement

        With da.SelectCommand
            .CommandText = "spGetMergedJobs"
            .CommandType = CommandType.StoredProcedure
            da.Fill(ds, "MergedJobs")
            dvMergedJobs = New DataView
            dvMergedJobs.Table = ds.Tables("MergedJobs")

            .CommandText = "spGetAuditTrails"
            .CommandType = CommandType.StoredProcedure
            da.Fill(ds, "AuditTrails")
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

            ' The parameter is added just for this Fill and cleared right after. Otherwise the
            ' next stored procedure would be sent an extra @JobGUID argument.
            .CommandText = "SELECT * FROM DynVars WHERE JobGUID = @JobGUID"
            .CommandType = CommandType.Text
            .Parameters.AddWithValue("@JobGUID", If(JobGUID, ""))
            da.Fill(ds, "DynVars")
            .Parameters.Clear()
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
            ' Narrows the view to the BatchJobs folder row so its existence can be tested.
            dvFolderStructures.RowFilter = "FolderName = 'BatchJobs'"


            'make sure a folder exists for batched jobs
            If dvFolderStructures.Count = 0 Then
                ' No BatchJobs folder exists yet, so one is created at level 1 with an empty
                ' SubordinateTo.
                Dim BatchedJobsFolder As DataRow
                BatchedJobsFolder = ds.Tables("FolderStructures").NewRow
                BatchedJobsFolder("FolderGUID") = Utilities.ReturnGUID
                BatchedJobsFolder.Item("FolderName") = "BatchJobs"
                BatchedJobsFolder.Item("FolderDesc") = "Router-SELTEVIA Automation folder that contains the batched jobs"
                ' CreateDate is stored as a short date string, so its text follows the current
                ' culture.
                BatchedJobsFolder.Item("CreateDate") = DateAndTime.Now.ToShortDateString
                BatchedJobsFolder.Item("SubordinateTo") = ""
                BatchedJobsFolder.Item("Level") = 1

                'add the new folder to the FolderStructures table
                ds.Tables("FolderStructures").Rows.Add(BatchedJobsFolder)
                ' Called right after the row is added, so the new folder is persisted while
                ' loading continues.
                SaveFolderStructure()

                'save the FolderGUID id
                Defaults.BatchJobFolderGUID = BatchedJobsFolder.Item("FolderGUID")
            Else
                ' If several rows are named BatchJobs, the first one in view order is used.
                Defaults.BatchJobFolderGUID = dvFolderStructures.Item(0).Item("FolderGUID")
            End If
            ' Resets the filter so later users of dvFolderStructures see every folder.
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

            .CommandText = "SELECT * FROM JobRecord WHERE JobGUID = @JobGUID"
            .CommandType = CommandType.Text
            .Parameters.AddWithValue("@JobGUID", If(JobGUID, ""))
            da.Fill(ds, "JobRecords")
            .Parameters.Clear()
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

            .CommandText = "SELECT * FROM LogEntry WHERE JobGUID = @JobGUID"
            .CommandType = CommandType.Text
            .Parameters.AddWithValue("@JobGUID", If(JobGUID, ""))
            da.Fill(ds, "LogEntries")
            .Parameters.Clear()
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
            ' Finds rows with priority 0 or none. If any exist, every row, not just those, is
            ' renumbered 1..n in view order. For example, priorities 2, 0 and NULL in table order
            ' become 1, 2, 3.
            dvOutsideLayers.RowFilter = "Priority = 0 OR Priority IS NULL"
            If dvOutsideLayers.Count > 0 Then
                'if any priority values were set to 0, make sure they aren't 
                'now that the insertion is complete
                dvOutsideLayers.RowFilter = ""
                Dim k As Integer
                For k = 0 To dvOutsideLayers.Count - 1
                    dvOutsideLayers.Item(k).Item("Priority") = k + 1
                Next
                ' Persists the renumbered priorities before the remaining tables load.
                Call SaveOutsideLayer()
            End If


            ' Removes parts whose job no longer exists. ExecuteNonQuery needs an open connection,
            ' so it is opened here, and Finally closes it even when the statement fails.
            .CommandText = "DELETE FROM PartRecord WHERE JobGUID NOT IN (SELECT JobGUID FROM JobRecord)"
            .CommandType = CommandType.Text
            .Connection.Open()
            Try
                .ExecuteNonQuery()
            Finally
                .Connection.Close()
            End Try


            ' Assigns Defaults.DeletedMaterialId to parts with no material. The value is spliced
            ' into the SQL text, so it must render as a valid literal.
            .CommandText = "UPDATE PartRecord SET MaterialId = " & Defaults.DeletedMaterialId & " WHERE MaterialId IS NULL"
            .CommandType = CommandType.Text
            .Connection.Open()
            Try
                .ExecuteNonQuery()
            Finally
                .Connection.Close()
            End Try


            ' Filled only after the two statements above, so the loaded parts reflect the deletion
            ' and the material update.
            .CommandText = "SELECT * FROM PartRecord WHERE JobGUID = @JobGUID"
            .CommandType = CommandType.Text
            .Parameters.AddWithValue("@JobGUID", If(JobGUID, ""))
            da.Fill(ds, "PartRecords")
            .Parameters.Clear()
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

            ' Tag variables have no JobGUID of their own here. They are reached through the job's
            ' PartRecord rows, so only tags of this job's parts are loaded.
            .CommandText = "SELECT B.* FROM PartRecord A JOIN TagVars B ON A.PartGUID = B.PartGUID WHERE A.JobGUID = @JobGUID"
            .CommandType = CommandType.Text
            .Parameters.AddWithValue("@JobGUID", If(JobGUID, ""))
            da.Fill(ds, "TagVars")
            .Parameters.Clear()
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


            ' These tables exist only in memory, with a single Name column, and start empty.
            ' Unlike the other views, dvPrimaryKnows and dvSecondaryKnows are not created here, so
            ' those fields must already hold DataView instances.
            ds.Tables.Add("PrimaryKnows")
            ds.Tables("PrimaryKnows").Columns.Add("Name")
            dvPrimaryKnows.Table = ds.Tables("PrimaryKnows")

            ds.Tables.Add("SecondaryKnows")
            ds.Tables("SecondaryKnows").Columns.Add("Name")
            dvSecondaryKnows.Table = ds.Tables("SecondaryKnows")


            '******************************************************************************
            '   This section is the last bit of the old clsSystemDefaults Class
            '******************************************************************************

            Defaults.AcadVersion = GetSetting("Mac2Code", "ACADVersion", "CurVer", "99")
            ' zalnenixPath and RcimLoc are fixed paths, while KnwDwgDir and DOITFileDir come from
            ' the first SystemDefaults row. That table must hold at least one row, or Item(0)
            ' throws.
            Defaults.zalnenixPath = "C:\Router-SELTEVIA\Automation"
            Defaults.KnwDwgDir = dvSystemDefaults.Item(0).Item("KnwDwgDir")
            Defaults.RcimLoc = "C:\Router-SELTEVIA"
            Defaults.DOITFileDir = dvSystemDefaults.Item(0).Item("DOITFileDir")
            ' Disposes the connection after the last query. The command still holds a reference to
            ' it.
            .Connection.Dispose()

        End With

        'Read machine dataset
        Dim dataDS As DataSet = New DataSet
        Dim getTable As DataTable = New DataTable

        ' Only the first table in the file is used. It is renamed Machines and added as a copy
        ' because a DataTable can belong to only one DataSet.
        dataDS.ReadXml("C:\Router-SELTEVIA\ncpost\Machines.XML")
        getTable = dataDS.Tables.Item(0)
        getTable.TableName = "Machines"
        ds.Tables.Add(getTable.Copy())

    End Sub

#End Region

End Class
