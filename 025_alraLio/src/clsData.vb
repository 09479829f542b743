' Loads the program's settings and database contents into one shared DataSet, whose tables are
' exposed through public DataViews. Both constructors read the language id from the registry and
' the connection string from a local XML settings file, then point the shared SqlDataAdapter at
' that connection. The parameterless constructor also applies a series of schema updates through
' DBMods before loading the views. The Boolean overload instead rebuilds the DataSet itself. It
' keeps only the rows linked to merged jobs and their parts, and finishes by adding a machines
' table read from a separate XML file.
Option Explicit On

Imports System.io
Imports System.Data.SqlClient
Imports System.Data.OleDb

Imports rcMiscFunctions

Partial Public Class clsData : Inherits rcNewDataLayer.clsInterface

    '#Region "Class Level Variables"
    Public Defaults As rcDefaults
    ''' <summary>
    ''' Used here only to supply a new GUID when the BatchJobs folder row has to be created.
    ''' </summary>
    Private Utilities As New clsUtility

#Region "DataAdapters"
    Public daMachines As New OleDbDataAdapter
#End Region

#Region "Connection Variables"
    ''' <summary>
    ''' Taken from the first settings row whose IsDefaultDatabase is true; stays Nothing if no row
    ''' is flagged.
    ''' </summary>
    Public strConn As String
#End Region

#Region "Datatable Variables"

    ''' <summary>
    ''' The parameterless constructor places its schema-change calls between OpenConnection and
    ''' CloseConnection on this object.
    ''' </summary>
    Private DBMods As New clsDatabaseMods

    ''' <summary>
    ''' Every fill below adds a named table to this one DataSet, and each DataView is bound to one
    ''' of those tables, so clearing ds.Tables leaves the views bound to detached tables until they
    ''' are rebound.
    ''' </summary>
    Public ds As New DataSet
    Public cmdQuery As New SqlCommand

#End Region

#Region "DataViews"
    Public dvAuditTrails As New DataView
    Public dvBatchedJobs As New DataView
    Public dvBatchLists As New DataView
    Public dvDefaultDynVars As New DataView
    Public dvDynVars As New DataView
    Public dvExcLayers As New DataView
    Public dvFolderStructures As New DataView
    Public dvIncLayers As New DataView
    Public dvJobDefaults As New DataView
    Public dvJobRecords As New DataView
    Public dvLabelCaptions As New DataView
    Public dvLabels As New DataView
    Public dvLimitCheckerResults As New DataView
    Public dvLogEntries As New DataView
    Public dvMatCrossRefs As New DataView
    Public dvMaterials As New DataView
    Public dvMergedJobs As New DataView
    Public dvMergeLists As New DataView
    Public dvOutsideLayers As New DataView
    Public dvPartRecords As New DataView
    Public dvReservedWords As New DataView
    Public dvScraps As New DataView
    Public dvSystemDefaults As New DataView
    Public dvTagVars As New DataView
    Public dvUserButtons As New DataView
    Public dvWizFormats As New DataView
    Public dvKnowledges As New DataView
    Public dvDOITs As New DataView
    Public dvPosts As New DataView
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 101 by 101 strings, indexes 0 to 100 in each
    ''' dimension.
    ''' </summary>
    Public SequenceTasks(100, 100) As String
#End Region
    '#End Region

#Region "Disposable Business Objects"

    ''' <summary>
    ''' Shared by all loads: each step rewrites SelectCommand's CommandText and CommandType and then
    ''' fills, and the running-job constructor also runs its DELETE and UPDATE through this same
    ''' command.
    ''' </summary>
    Public da As New SqlDataAdapter
    ''' <summary>
    ''' Bound to a copy of the table read from Machines.XML; the two views below are bound to tables
    ''' built in code with a single Name column.
    ''' </summary>
    Public dvMachines As New DataView
    Public dvPrimaryKnows As New DataView
    Public dvSecondaryKnows As New DataView

    Dim param As SqlParameter

#End Region


    ''' <summary>
    ''' The outer Try rethrows, so any failure outside the individually guarded schema updates
    ''' aborts construction; each update has its own empty Catch, so one failing neither stops the
    ''' others nor the constructor.
    ''' </summary>
    Public Sub New()

        Try
            ' Runs first and unguarded by an inner Try, so if it fails, the object is not created.
            DBMods.CreateMachinesDB()
            ''First check for the registry and set it if needed
            If GetSetting("Mac2Code", "Language", "val", "") = "" Then
                ' GetSetting/SaveSetting use the per-user VB program-settings registry area; when
                ' no language is stored yet, GetLanguageId's value is written and then read back,
                ' so both branches end reading the same key.
                SaveSetting("Mac2Code", "Language", "val", GetLanguageId)
                Defaults.LanguageId = CInt(GetSetting("Mac2Code", "Language", "val", "1"))
            Else
                Defaults.LanguageId = CInt(GetSetting("Mac2Code", "Language", "val", "1"))
            End If

            ''get the default connection string from DBSettings.xml
            Dim dt As New DataTable
            ' The schema is read before the data so the columns get typed values for CBool and
            ' CStr. Example: rows flagged False, True, True give the second row's string, because
            ' Exit For stops at the first match.
            dt.ReadXmlSchema("C:\Router-SELTEVIA\Automation\bin\DBSettings.xsd")
            dt.ReadXml("C:\Router-SELTEVIA\Automation\bin\DBSettings.xml")

            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                If CBool(dt.Rows(i).Item("IsDefaultDatabase")) Then
                    strConn = CStr(dt.Rows(i).Item("ConnectionString"))
                    Exit For
                End If
            Next

            ' The table is only needed to pick the connection string.
            dt.Dispose()

            ''prepare the data adapter for loading dataviews
            da.SelectCommand = New SqlCommand
            ' The connection is left closed; SqlDataAdapter.Fill opens and closes a closed
            ' connection itself.
            da.SelectCommand.Connection = New SqlConnection(strConn)

            ''open the database connection
            Try
                ' A failure here is rethrown to the outer handler and ends construction.
                DBMods.OpenConnection()
            Catch ex As Exception
                Throw
            End Try


            ''Add TagVars temp table
            Try
                ' This and each following DBMods call is wrapped separately, so an exception from
                ' one is discarded and the next still runs.
                DBMods.AddTagVarsTempTable()
            Catch ex As Exception
            End Try

            ''add any new default database entries
            Try
                DBMods.AddScrap_StockType()
            Catch ex As Exception
            End Try
            Try
                DBMods.AddScrap_Cost()
            Catch ex As Exception
            End Try
            Try
                DBMods.AddMaterial_Cost()
            Catch ex As Exception
            End Try
            Try
                DBMods.AddMaterial_NestType()
            Catch ex As Exception
            End Try
            Try
                DBMods.AddJobRecord_OpenCartControlCBOKey()
            Catch ex As Exception
            End Try
            Try
                DBMods.AddJobRecord_AssemblyLabelsInheritSetting()
            Catch ex As Exception
            End Try
            Try
                DBMods.AddJobRecord_BacksideNesting()
            Catch ex As Exception
            End Try
            Try
                DBMods.AddPartRecord_OpenCartControlKey()
            Catch ex As Exception
            End Try
            Try
                DBMods.AddMaterial_IrEdgeAllowance()
            Catch ex As Exception
            End Try
            Try
                DBMods.AddPartRecord_Mirror()
            Catch ex As Exception
            End Try
            Try
                DBMods.AddMaterial_JobsPerCart()
            Catch ex As Exception
            End Try
            Try
                DBMods.IncreaseMaterialDescriptionColumnSize()
            Catch ex As Exception
            End Try
            Try
                DBMods.AddMaterial_Qty_Priority()
            Catch ex As Exception
            End Try
            Try
                DBMods.AddMaterial_AltMatDecreaseQty()
            Catch ex As Exception
            End Try
            Try
                DBMods.AddSystemDefaults_TouchNPrintLabel()
            Catch ex As Exception
            End Try

            Try
                ' The directory fixes are guarded in the same way as the additions above.
                DBMods.FixDefaultDWGDir()
            Catch ex As Exception
            End Try
            Try
                DBMods.FixDefaultDXFDir()
            Catch ex As Exception
            End Try
            Try
                DBMods.FixDefaultSCNDir()
            Catch ex As Exception
            End Try

            Try
                DBMods.FixWizFormatTable()
            Catch ex As Exception

            End Try

            ' Reached whether or not the guarded calls above failed, because their exceptions are
            ' swallowed.
            DBMods.CloseConnection()

            ''load the rest of the dataviews
            LoadDataViews()
            LoadSequenceTasks()

        Catch ex As Exception
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Unlike the parameterless constructor, it runs no schema updates and has no surrounding Try,
    ''' so the first exception propagates to the caller. The job-related tables are limited to the
    ''' merged jobs and their parts.
    ''' </summary>
    Public Sub New(ByVal bRunningJob As Boolean)

        DBMods.CreateMachinesDB()
        ''First check for the registry and set it if needed

        If GetSetting("Mac2Code", "Language", "val", "") = "" Then
            SaveSetting("Mac2Code", "Language", "val", GetLanguageId)
            Defaults.LanguageId = CInt(GetSetting("Mac2Code", "Language", "val", "1"))
        Else
            Defaults.LanguageId = CInt(GetSetting("Mac2Code", "Language", "val", "1"))
        End If

        ''get the default connection string from DBSettings.xml
        Dim dt As New DataTable
        dt.ReadXmlSchema("C:\Router-SELTEVIA\Automation\bin\DBSettings.xsd")
        dt.ReadXml("C:\Router-SELTEVIA\Automation\bin\DBSettings.xml")

        Dim i As Integer
        For i = 0 To dt.Rows.Count - 1
            If CBool(dt.Rows(i).Item("IsDefaultDatabase")) Then
                strConn = CStr(dt.Rows(i).Item("ConnectionString"))
                Exit For
            End If
        Next

        dt.Dispose()

        ''prepare the data adapter for loading dataviews
        da.SelectCommand = New SqlCommand
        da.SelectCommand.Connection = New SqlConnection(strConn)

        ''Clear all constraints
        ds.Relations.Clear()
        ' On a newly created instance the named tables do not exist yet, the indexer returns
        ' Nothing, and the resulting exception is absorbed here.
        Try
            ds.Tables("PartRecords").Constraints.Clear()
            ds.Tables("TagVars").Constraints.Clear()
        Catch ex As Exception

        End Try
        ' Relations and the two tables' constraints are removed before the tables themselves.
        ds.Tables.Clear()

        With da.SelectCommand
            .CommandText = "spGetMergedJobs"
            .CommandType = CommandType.StoredProcedure
            ' MergedJobs is filled first because its MergeGUID values become the JobGUID filter
            ' used by the later text queries.
            da.Fill(ds, "MergedJobs")
            dvMergedJobs = New DataView
            dvMergedJobs.Table = ds.Tables("MergedJobs")

            ' Builds an SQL IN list with single quotes doubled. Example: GUIDs a and O'b give
            ' ('a', 'O''b'). With no merged jobs it becomes (NULL), which keeps the SQL valid and
            ' matches no rows.
            Dim strJobQuery As String = "("
            For i = 0 To dvMergedJobs.Count - 1
                If i <> (dvMergedJobs.Count - 1) Then
                    strJobQuery &= "'" & Replace(dvMergedJobs.Item(i).Item("MergeGUID").ToString, "'", "''") & "', "
                Else
                    strJobQuery &= "'" & Replace(dvMergedJobs.Item(i).Item("MergeGUID").ToString, "'", "''") & "')"
                End If
            Next
            If strJobQuery = "(" Then strJobQuery = "(NULL)"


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

            ' Switching between stored procedures and text queries requires resetting CommandType
            ' each time, since the command object is shared.
            .CommandText = "SELECT * FROM DynVars WHERE JobGUID IN " & strJobQuery
            .CommandType = CommandType.Text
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
            ' Ensures a folder named BatchJobs exists. If none is found, a level-1 row with a new
            ' GUID and an empty SubordinateTo is added and saved. Either way,
            ' Defaults.BatchJobFolderGUID ends holding its GUID, taking the first match if there
            ' are several.
            dvFolderStructures.RowFilter = "FolderName = 'BatchJobs'"
            If dvFolderStructures.Count = 0 Then
                Dim dr As DataRow = ds.Tables("FolderStructures").NewRow()
                dr("FolderGUID") = Utilities.ReturnGUID
                dr("FolderName") = "BatchJobs"
                dr("FolderDesc") = "Router-SELTEVIA Automation folder that contains the batched jobs"
                ' Stored as a short date string in the current culture's format.
                dr("CreateDate") = Now.ToShortDateString
                dr("SubordinateTo") = ""
                dr("Level") = 1
                ds.Tables("FolderStructures").Rows.Add(dr)
                SaveFolderStructure()
                Defaults.BatchJobFolderGUID = CStr(dr("FolderGUID"))
            Else
                Defaults.BatchJobFolderGUID = CStr(dvFolderStructures(0)("FolderGUID"))
            End If
            ' Clears the filter so the view again shows every folder.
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

            .CommandText = "SELECT * FROM JobRecord WHERE JobGUID IN " & strJobQuery & " ORDER BY JobName"
            .CommandType = CommandType.Text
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

            .CommandText = "SELECT * FROM LogEntry WHERE JobGUID IN " & strJobQuery
            .CommandType = CommandType.Text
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
            ' If any layer has Priority 0 or NULL, all layers are renumbered 1..n in view order
            ' and saved. For example, priorities 2, 0, 5 become 1, 2, 3. The filter is cleared
            ' before the loop because otherwise each assignment would drop a row from the filtered
            ' view and shift the indexes.
            dvOutsideLayers.RowFilter = "Priority = 0 OR Priority IS NULL"
            If dvOutsideLayers.Count > 0 Then
                dvOutsideLayers.RowFilter = ""
                For i = 0 To dvOutsideLayers.Count - 1
                    dvOutsideLayers.Item(i).Item("Priority") = i + 1
                Next
                SaveOutsideLayer()
            End If

            ''This code is an attempt to fix the Multi Tool bug that blocked user from
            ''deleting jobs.  It may also increase performance when deleting a job.
            .CommandText = "DELETE FROM PartRecord WHERE JobGUID NOT IN (SELECT JobGUID FROM JobRecord)"
            ' This runs before PartRecords is filled, so the orphaned rows are never loaded.
            .CommandType = CommandType.Text
            ' ExecuteNonQuery needs an open connection, unlike Fill. The Finally closes it again,
            ' so the later fills find it closed and manage it themselves.
            .Connection.Open()
            Try
                .ExecuteNonQuery()
            Finally
                .Connection.Close()
            End Try

            'Show parts that are missing materials
            .CommandText = "UPDATE PartRecord SET MaterialId = " & Defaults.DeletedMaterialId & " WHERE MaterialId IS NULL"
            .CommandType = CommandType.Text
            .Connection.Open()
            Try
                .ExecuteNonQuery()
            Finally
                .Connection.Close()
            End Try
            ' Only parts belonging to the merged jobs are loaded.
            .CommandText = "SELECT * FROM PartRecord WHERE JobGUID IN " & strJobQuery
            .CommandType = CommandType.Text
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

            ' Reuses strJobQuery for the loaded parts' PartGUIDs, so this must follow the
            ' PartRecords fill. TagVars then holds only tags of those parts, and (NULL) again
            ' matches none.
            strJobQuery = "("
            For i = 0 To dvPartRecords.Count - 1
                If i <> (dvPartRecords.Count - 1) Then
                    strJobQuery &= "'" & Replace(dvPartRecords.Item(i).Item("PartGUID").ToString, "'", "''") & "', "
                Else
                    strJobQuery &= "'" & Replace(dvPartRecords.Item(i).Item("PartGUID").ToString, "'", "''") & "')"
                End If
            Next
            If strJobQuery = "(" Then strJobQuery = "(NULL)"

            .CommandText = "SELECT * FROM TagVars WHERE PartGUID IN " & strJobQuery
            .CommandType = CommandType.Text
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

            'Next, add the knowledge table
            ds.Tables.Add("PrimaryKnows")
            ' These tables are created in code rather than filled from the database and start
            ' empty.
            ds.Tables("PrimaryKnows").Columns.Add("Name")
            dvPrimaryKnows.Table = ds.Tables("PrimaryKnows")

            ds.Tables.Add("SecondaryKnows")
            ds.Tables("SecondaryKnows").Columns.Add("Name")
            dvSecondaryKnows.Table = ds.Tables("SecondaryKnows")

            ''set the global path variable
            Defaults.AcadVersion = CInt(GetSetting("Mac2Code", "ACADVersion", "CurVer", "99"))
            Defaults.zalnenixPath = "C:\Router-SELTEVIA\Automation"
            ' Reads the first SystemDefaults row, so at least one row must exist or Item(0)
            ' throws.
            Defaults.KnwDwgDir = CStr(dvSystemDefaults.Item(0).Item("KnwDwgDir"))
            Defaults.RcimLoc = "C:\Router-SELTEVIA"
            Defaults.DOITFileDir = CStr(dvSystemDefaults.Item(0).Item("DOITFileDir"))

            'load the knowledge reserved words
            Try
                ' Each of these three loads is guarded separately, so a failure in one does not
                ' stop the next or the constructor.
                LoadKnowledges()
            Catch ex As Exception
            End Try
            Try
                LoadDoits()
            Catch ex As Exception
            End Try

            Try
                LoadPosts()
            Catch ex As Exception
            End Try

        End With

        'populate machines dataview.
        Dim dtsMachines As New DataSet
        Dim dtMachines As New DataTable
        ' The first table read from the XML is renamed Machines. A copy is added because a
        ' DataTable can belong to only one DataSet, and dtMachines still belongs to dtsMachines.
        dtsMachines.ReadXml("C:\Router-SELTEVIA\ncpost\Machines.XML")
        dtMachines = dtsMachines.Tables(0)
        dtMachines.TableName = "Machines"
        ds.Tables.Add(dtMachines.Copy)
        dvMachines.Table = ds.Tables("Machines")

    End Sub

End Class
