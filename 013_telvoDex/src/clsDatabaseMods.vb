' Upgrades an existing Jet database schema over OLE DB. The public methods create tables, add,
' widen or drop columns, and mostly backfill existing rows with a starting value; a few also seed
' rows. Every statement goes through ExecuteQuery, which reuses the one command held by the
' adapter field, swaps in the SQL and returns True or False instead of throwing. Callers construct
' the class with a connection string, call OpenConnection, run the upgrade methods, then call
' CloseConnection. After CloseConnection the connection is Nothing and the instance cannot be
' reopened. Most add-column methods backfill only when their ALTER succeeded, so repeat calls
' leave existing data alone.
Imports System.Data.OleDb
Public Class clsDatabaseMods

    ''' <summary>
    ''' The adapter serves here only as a holder for one OleDbCommand and its connection. Every
    ''' upgrade method shares that command through ExecuteQuery, so statements run strictly one
    ''' after another and each one replaces the previous command text.
    ''' </summary>
    Private da As OleDbDataAdapter

    ''' <summary>
    ''' Builds the command and an unopened connection from the OLE DB connection string; nothing
    ''' touches the database until OpenConnection. A malformed string throws from the
    ''' OleDbConnection constructor, outside any Try block, so the caller sees that error directly.
    ''' </summary>
    Public Sub New(Conn As String)
        da = New OleDbDataAdapter()
        da.SelectCommand = New OleDbCommand
        da.SelectCommand.Connection = New OleDbConnection(Conn)
    End Sub

    ''' <summary>
    ''' Must run before any upgrade method. An open failure is caught and dropped, so the caller
    ''' gets no signal here. Every later ExecuteQuery call then fails on the closed connection and
    ''' returns False, which skips each guarded backfill as well.
    ''' </summary>
    Public Sub OpenConnection()
        Try
            da.SelectCommand.Connection.Open()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Closes and disposes the shared connection, then detaches it from the command, so this must
    ''' be the last call on the instance. Afterwards OpenConnection fails quietly on the missing
    ''' connection and every ExecuteQuery returns False. A second CloseConnection throws, because
    ''' Close is then called on Nothing.
    ''' </summary>
    Public Sub CloseConnection()
        da.SelectCommand.Connection.Close()
        da.SelectCommand.Connection.Dispose()
        da.SelectCommand.Connection = Nothing
    End Sub

    ''' <summary>
    ''' Runs one non-query statement on the shared command and returns True if it completed, or
    ''' False if anything threw: a syntax error, a table or column that already exists or is
    ''' missing, or a closed connection. Callers chain on this result, so a failed ALTER skips the
    ''' UPDATE that would fill the new column.
    ''' </summary>
    Private Function ExecuteQuery(strProcedureName As String, strSQL As String) As Boolean
        Dim cmd As OleDbCommand = da.SelectCommand
        Dim ReturnValue As Boolean = True

        ' CommandType and CommandText are set again on every call because the same command object
        ' carries every statement in this class, and it still holds whatever the previous call
        ' left in it.
        cmd.CommandType = CommandType.Text
        cmd.CommandText = strSQL
        Try
            ' Catching the exception lets a schema upgrade run on past steps that were already
            ' applied. The repeat-safe pattern used by the methods below depends on this.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ReturnValue = False
        End Try
        ' This clears only the local variable. The command itself stays attached to the adapter
        ' and is reused by the next call.
        cmd = Nothing
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Creates the ExcLayer table, then its primary-key index on ExcLayerGUID. The index is tried
    ''' only after a fresh CREATE TABLE succeeds. On a database that already has the table both
    ''' steps fail or are skipped, and nothing changes.
    ''' </summary>
    Public Function AddExcLayer_Table() As Boolean
        Dim strSQL As String
        Dim strIndex As String
        Dim CreateString As String

        ' Both columns are text of at most 50 characters. The GUID column becomes the key once the
        ' index below is created.
        strSQL = "Create Table ExcLayer " &
                   "(ExcLayerGUID Text(50), " &
                    "LayerName text(50)) "

        ' WITH PRIMARY makes this index the table's primary key, so after it exists ExcLayerGUID
        ' values must be unique and non-null. An insert that repeats a GUID fails.
        strIndex = "Create Index PKExcLayerGUID " &
           "On ExcLayer(ExcLayerGUID) with Primary "

        CreateString = strSQL & ControlChars.Cr & strIndex

        ' The index depends on the table, so it follows only a successful create. A repeat call
        ' stops here without touching the existing table or its index.
        If ExecuteQuery("AddLayerExcludeTable", strSQL) = True Then
            ExecuteQuery("AddLayerExcludeTable", strIndex)
        End If
    End Function

    ''' <summary>
    ''' Mirrors AddExcLayer_Table for the IncLayer table: the same two text(50) columns and the same
    ''' guarded primary index on the GUID column. The same first-run-only behaviour applies.
    ''' </summary>
    Public Function AddIncLayer_Table() As Boolean
        Dim strSQL As String
        Dim strIndex As String
        Dim CreateString As String

        strSQL = "Create Table IncLayer " &
                   "(IncLayerGUID Text(50), " &
                    "LayerName text(50)) "


        strIndex = "Create Index PKIncLayerGUID " &
           "On IncLayer(IncLayerGUID) with Primary "

        CreateString = strSQL & ControlChars.Cr & strIndex

        If ExecuteQuery("AddLayerIncludeTable", strSQL) = True Then
            ExecuteQuery("AddLayerIncludeTable", strIndex)
        End If
    End Function

    ''' <summary>
    ''' Creates MatCrossRef with an autoincrement key and gives it a primary index. Its MatDesc
    ''' column is added later by AddMatDescMatCrossRef, which fails unless this table already
    ''' exists, so the two must run in that order.
    ''' </summary>
    Public Function AddMatCrossRefTable() As Boolean
        Dim strSQL As String
        Dim strIndex As String
        Dim CreateString As String

        ' The database fills CrossRefID on insert, so inserts name only the other columns.
        ' MaterialID is a Long, the same type AddMaterialIdPartRecord uses for
        ' PartRecord.MaterialId. PostFile and KnowDrawing hold up to 100 characters each.
        strSQL = "Create Table MatCrossRef " &
                   "(CrossRefID autoincrement, " &
                   "MaterialID Long, " &
                   "PostFile text(100), " &
                   "KnowDrawing text(100)) "

        strIndex = "Create Index PKCrossRefID " &
                   "On MatCrossRef(CrossRefID) with Primary "

        CreateString = strSQL & ControlChars.Cr & strIndex

        If ExecuteQuery("AddMatCrossRefTable", strSQL) = True Then
            ExecuteQuery("AddMatCrossRefTable", strIndex)
        End If
    End Function


#Region "FixFieldSize"
    '01.11.10 - 4818: Need to fix FormatSpec memo field in WizFormat table.
    Public Function FixWizFormatTable() As Boolean
        Dim strSQL As String

        ' Changes FormatSpec in place to Memo, which lifts the length cap of a Text column. No
        ' guard is needed or used: the ALTER runs on every call, and its result is ignored.
        strSQL = "Alter Table WizFormat " &
                   "Alter Column FormatSpec Memo "
        ExecuteQuery("FixWizFormatTable", strSQL)
    End Function

    '09.24.10 - DefaultSCNDir from 100 to 254
    Public Function FixDefaultSCNDir() As Boolean
        Dim strSQL As String

        ' Runs on every call with no guard. The column ends as Text(254) whether this is the first
        ' call or a repeat. A missing SystemDefaults table just makes ExecuteQuery return False.
        strSQL = "Alter Table SystemDefaults " &
                   "Alter Column DefaultSCNDir Text(254) "
        ExecuteQuery("DefaultSCNDir", strSQL)
    End Function
    ''' <summary>
    ''' Same unguarded widening to 254 characters as FixDefaultSCNDir, applied to DefaultDWGDir.
    ''' </summary>
    Public Function FixDefaultDWGDir() As Boolean
        Dim strSQL As String

        strSQL = "Alter Table SystemDefaults " &
                   "Alter Column DefaultDWGDir Text(254) "
        ExecuteQuery("DefaultDWGDir", strSQL)
    End Function
    ''' <summary>
    ''' Same unguarded widening again, this time for DefaultDXFDir.
    ''' </summary>
    Public Function FixDefaultDXFDir() As Boolean
        Dim strSQL As String

        strSQL = "Alter Table SystemDefaults " &
                   "Alter Column DefaultDXFDir Text(254) "

        ExecuteQuery("DefaultDXFDir", strSQL)
    End Function
    Public Function FixTaggedVarLength() As Boolean
        Dim strSQL As String

        ' Sets tagvars.VarFormula to Text(200). After this, a formula of 201 characters or more
        ' cannot be stored in the column.
        strSQL = "Alter Table tagvars " &
                   "Alter Column VarFormula Text(200) "
        ExecuteQuery("FixTaggedVarLength", strSQL)
    End Function
#End Region


#Region "Template 3382, 3647"      '3382 Can create existing job as template.
    ''' <summary>
    ''' Adds the Template flag to JobRecord and, only when the column was newly added, marks every
    ''' existing job as not a template. The column has no default, so rows inserted later without a
    ''' value hold Null.
    ''' </summary>
    Public Function AddTemplateFieldJob() As Boolean
        Dim strSQL As String

        ' Bit is Jet's Yes/No type. The same pattern of a guarded ALTER followed by a backfill
        ' repeats through most of the methods below.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column Template Bit "

        If ExecuteQuery("AddTemplateFieldJob", strSQL) = True Then
            ' There is no WHERE clause, so every existing row is set. The guard above keeps a
            ' repeat call from resetting flags that users have changed since.
            strSQL = "UPDATE JobRecord SET Template = 'False'"
            ExecuteQuery("AddTemplateFieldJob", strSQL)
        End If
    End Function
    ''' <summary>
    ''' The JobDefaults and JobRecord pairs in this class each add the same column to both tables.
    ''' Each half runs on its own, and calling one does not call the other, so both must be called
    ''' to give both tables the column.
    ''' </summary>
    Public Function AddJobDefaults_Template() As Boolean

        Dim strSQL As String

        strSQL = "Alter Table JobDefaults " & _
                  "Add Column Template Bit "          '3647 - Add Default Template option

        If ExecuteQuery("AddTemplateFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET Template = 'False'"             '3647 - Add default Template.
            ExecuteQuery("AddTemplateFieldDefault", strSQL)
        End If

    End Function

    '02.03.12 - 5205 - Part Name length on the Measure tab in Job Setup needs to be increased.
    Public Function FixPartNameLength() As Boolean
        Dim strSQL As String

        ' Widens PartName to 255 characters, the largest size a Jet Text column allows. Like the
        ' other Fix methods it has no guard and can be called repeatedly.
        strSQL = "Alter Table PartRecord " &
                   "Alter Column PartName Text(255) "

        ExecuteQuery("FixPartNameLength", strSQL)
    End Function

    '04.18.12 - 5420 - Add Option to "Save Geometry File" in Measure Tab in Job Setup, works just like "Save" button on Bottom of form. 
    Public Function AddJobRecord_SaveGeometry() As Boolean
        Dim strSQL As String

        ' Unlike most flags in this class, SaveGeometry is backfilled as True, so every existing
        ' job starts with the option on.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column SaveGeometry Bit "

        If ExecuteQuery("AddSaveGeoFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET SaveGeometry = 'True' "
            ExecuteQuery("AddSaveGeoFieldJob", strSQL)
        End If
    End Function
    Public Function AddJobDefaults_SaveGeometry() As Boolean
        Dim strSQL As String

        ' JobDefaults gets the same column and the same True backfill as JobRecord, so existing
        ' defaults also start with the option on.
        strSQL = "Alter Table JobDefaults " &
                  "Add Column SaveGeometry Bit "

        If ExecuteQuery("AddSaveGeoFieldDefaults", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET SaveGeometry = 'True' "
            ExecuteQuery("AddSaveGeoFieldDefaults", strSQL)
        End If

    End Function

    '05.08.12 - 5103 - New field for repeated layout.
    Public Function AddJobRecord_RepeatedLayout() As Boolean
        Dim strSQL As String

        ' Existing jobs get RepeatedLayout False. The backfill runs only when the column is newly
        ' added.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column RepeatedLayout Bit "

        If ExecuteQuery("AddRepeatedLayoutFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET RepeatedLayout = 'False' "
            ExecuteQuery("AddRepeatedLayoutFieldJob", strSQL)
        End If
    End Function
    Public Function AddJobDefaults_RepeatedLayout() As Boolean
        Dim strSQL As String

        ' JobDefaults counterpart, also backfilled False.
        strSQL = "Alter Table JobDefaults " &
                  "Add Column RepeatedLayout Bit "

        If ExecuteQuery("AddRepeatedLayoutFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET RepeatedLayout = 'False' "
            ExecuteQuery("AddRepeatedLayoutFieldDefault", strSQL)
        End If

    End Function

    '06.01.12 - 5253 - New setting named Qty Print Label, works the same as "Create Label".
    Public Function AddJobDefaults_QtyPrintLabel() As Boolean

        Dim strSQL As String

        ' QtyPrintLabel is backfilled True, so existing defaults start with it on.
        ' AddJobRecord_QtyPrintLabel does the same for jobs.
        strSQL = "Alter Table JobDefaults " &
                  "Add Column QtyPrintLabel Bit "

        If ExecuteQuery("AddQtyPrintLabelFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET QtyPrintLabel = 'True' "
            ExecuteQuery("AddQtyPrintLabelFieldDefault", strSQL)
        End If

    End Function
    Public Function AddJobRecord_QtyPrintLabel() As Boolean
        Dim strSQL As String

        ' JobRecord counterpart, also True for every existing job.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column QtyPrintLabel Bit "

        If ExecuteQuery("AddQtyPrintLabelFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET QtyPrintLabel = 'True' "
            ExecuteQuery("AddQtyPrintLabelFieldJob", strSQL)
        End If
    End Function

    '06.21.12 - 5100 - New setting to print single barcodes instead of sequenced.
    Public Function AddJobRecord_PrintSingleBarCode() As Boolean
        Dim strSQL As String

        ' PrintSingleBarCode starts True for every existing job, and the JobDefaults method below
        ' does the same for defaults.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column PrintSingleBarCode Bit "

        If ExecuteQuery("AddPrintSingleBarCodeFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET PrintSingleBarCode = 'True' "
            ExecuteQuery("AddPrintSingleBarCodeFieldJob", strSQL)
        End If
    End Function
    Public Function AddJobDefaults_PrintSingleBarCode() As Boolean

        Dim strSQL As String

        ' JobDefaults counterpart with the same True starting value.
        strSQL = "Alter Table JobDefaults " &
                  "Add Column PrintSingleBarCode Bit "

        If ExecuteQuery("AddPrintSingleBarCodeFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET PrintSingleBarCode = 'True' "
            ExecuteQuery("AddPrintSingleBarCodeFieldDefault", strSQL)
        End If

    End Function


    ' 3/13/13 WR#3911- This is for the option on the user settings form to allow you not to use defaults for anest settings that are not on any of the common setup forms 
    Public Function AddJobRecord_UseAnestDefaults() As Boolean
        Dim strSQL As String

        ' UseAnestDefaults is backfilled True for existing jobs. Whether the backfill runs depends
        ' only on this ALTER succeeding.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column UseAnestDefaults Bit "

        If ExecuteQuery("AddPrintSingleBarCodeFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET UseAnestDefaults = 'True' "
            ExecuteQuery("AddPrintSingleBarCodeFieldJob", strSQL)
        End If
    End Function
    ' 3/13/13 WR#3911- This is for the option on the user settings form to allow you not to use defaults for anest settings that are not on any of the common setup forms 
    Public Function AddJobDefaults_UseAnestDefaults() As Boolean

        Dim strSQL As String

        ' JobDefaults counterpart, also True.
        strSQL = "Alter Table JobDefaults " &
                  "Add Column UseAnestDefaults Bit "

        If ExecuteQuery("AddPrintSingleBarCodeFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET UseAnestDefaults = 'True' "
            ExecuteQuery("AddPrintSingleBarCodeFieldDefault", strSQL)
        End If

    End Function
#End Region

#Region "Second Shift Name Changes 4897"            '4897 - adds second shift name option
    Public Function AddJobRecord_SecondShiftName() As Boolean
        Dim strSQL As String

        ' SecondShiftName is Text(50). Existing jobs get an empty string rather than Null, so
        ' readers see '' until a name is entered.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column SecondShiftName Text(50) "

        If ExecuteQuery("AddSecondShiftNameFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET SecondShiftName = '' "
            ExecuteQuery("AddSecondShiftNameFieldJob", strSQL)
        End If
    End Function
    Public Function AddJobDefaults_SecondShiftName() As Boolean
        Dim strSQL As String

        ' JobDefaults counterpart, also starting at an empty string.
        strSQL = "Alter Table JobDefaults " &
                  "Add Column SecondShiftName Text(50) "

        If ExecuteQuery("AddSecondShiftNameFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET SecondShiftName = '' "
            ExecuteQuery("AddSecondShiftNameFieldDefault", strSQL)
        End If

    End Function
#End Region

#Region "GCode Support and Maker Support"
    ''' <summary>
    ''' Adds eight nesting columns to JobRecord one after another. Each ALTER and UPDATE pair stands
    ''' alone: if one column already exists, only its backfill is skipped, and the method goes on to
    ''' the next column. A partly applied upgrade therefore completes on the next call without
    ''' overwriting the columns that were already filled.
    ''' </summary>
    Public Function AddJobRecord_NestSupport() As Boolean
        Dim strSQL As String

        strSQL = "Alter Table JobRecord " & _
                   "Add Column PackingDirection integer "

        If ExecuteQuery("AddNestSupportFieldJob", strSQL) = True Then
            ' PackingDirection starts at 3 for every existing job.
            strSQL = "UPDATE JobRecord SET PackingDirection = 3"
            ExecuteQuery("AddNestSupportFieldJob-PackingDirection", strSQL)
        End If

        ' NestingStart is a text column, so its starting value is the string '1', not a number;
        ' code reading it gets text.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column NestingStart Text(50) "

        If ExecuteQuery("AddNestSupportFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET NestingStart = '1'"
            ExecuteQuery("AddNestSupportFieldJob-NestingStart", strSQL)
        End If
        ' LabelParts and LabelRepParts are set with the bare Jet literal TRUE rather than the
        ' quoted form used in most other methods.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column LabelParts bit "

        If ExecuteQuery("AddNestSupportFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET LabelParts = TRUE"
            ExecuteQuery("AddNestSupportFieldJob-LabelParts", strSQL)
        End If
        strSQL = "Alter Table JobRecord " & _
                   "Add Column LabelRepParts bit "

        If ExecuteQuery("AddNestSupportFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET LabelRepParts = TRUE"
            ExecuteQuery("AddNestSupportFieldJob-LabelRepParts", strSQL)
        End If
        ' LabelTextSize is also text. The size '.75' is stored exactly as written, leading dot
        ' included, and readers must parse it.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column LabelTextSize Text(50) "

        If ExecuteQuery("AddNestSupportFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET LabelTextSize = '.75'"
            ExecuteQuery("AddNestSupportFieldJob-LabelTextSize", strSQL)
        End If
        ' SummaryReport starts TRUE, and SummaryTextSize, the next column, gets the same '.75'
        ' text value as LabelTextSize.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column SummaryReport bit "

        If ExecuteQuery("AddNestSupportFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET SummaryReport = TRUE"
            ExecuteQuery("AddNestSupportFieldJob-SummaryReport", strSQL)
        End If
        strSQL = "Alter Table JobRecord " & _
                   "Add Column SummaryTextSize Text(50) "

        If ExecuteQuery("AddNestSupportFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET SummaryTextSize = '.75'"
            ExecuteQuery("AddNestSupportFieldJob-SummaryTextSize", strSQL)
        End If
        ' Accuracy is an integer column starting at 1.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column Accuracy Integer "

        If ExecuteQuery("AddNestSupportFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET Accuracy = 1"
            ExecuteQuery("AddNestSupportFieldJob-Accuracy", strSQL)
        End If
        ' FileFormat is text and starts as 'DXF' for every existing job.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column FileFormat Text(50) "

        If ExecuteQuery("AddNestSupportFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET FileFormat = 'DXF'"
            ExecuteQuery("AddNestSupportFieldJob-FileFormat", strSQL)
        End If
    End Function

    ''' <summary>
    ''' Adds the same eight columns, with the same starting values and in the same order, to
    ''' JobDefaults. Right after both methods run, the defaults and the existing jobs hold identical
    ''' nesting values.
    ''' </summary>
    Public Function AddJobDefaults_NestSupport() As Boolean

        Dim strSQL As String

        ' Like the JobRecord version, each column below has its own guard, so one existing column
        ' does not stop the rest.
        strSQL = "Alter Table JobDefaults " &
                  "Add Column PackingDirection integer "

        If ExecuteQuery("AddNestSupportFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET PackingDirection = 3"
            ExecuteQuery("AddNestSupportFieldDefault-PackingDirection", strSQL)
        End If

        strSQL = "Alter Table JobDefaults " & _
                   "Add Column NestingStart Text(50) "

        If ExecuteQuery("AddNestSupportFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET NestingStart = '1'"
            ExecuteQuery("AddNestSupportFieldDefault-NestingStart", strSQL)
        End If
        strSQL = "Alter Table JobDefaults " & _
                   "Add Column LabelParts bit "

        If ExecuteQuery("AddNestSupportFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET LabelParts = TRUE"
            ExecuteQuery("AddNestSupportFieldDefault-LabelParts", strSQL)
        End If
        strSQL = "Alter Table JobDefaults " & _
                   "Add Column LabelRepParts bit "

        If ExecuteQuery("AddNestSupportFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET LabelRepParts = TRUE"
            ExecuteQuery("AddNestSupportFieldDefault-LabelRepParts", strSQL)
        End If
        strSQL = "Alter Table JobDefaults " & _
                   "Add Column LabelTextSize Text(50) "

        If ExecuteQuery("AddNestSupportFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET LabelTextSize = '.75'"
            ExecuteQuery("AddNestSupportFieldDefault-LabelTextSize", strSQL)
        End If
        strSQL = "Alter Table JobDefaults " & _
                   "Add Column SummaryReport bit "

        If ExecuteQuery("AddNestSupportFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET SummaryReport = TRUE"
            ExecuteQuery("AddNestSupportFieldDefault-SummaryReport", strSQL)
        End If
        strSQL = "Alter Table JobDefaults " & _
                   "Add Column SummaryTextSize Text(50) "

        If ExecuteQuery("AddNestSupportFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET SummaryTextSize = '.75'"
            ExecuteQuery("AddNestSupportFieldDefault-SummaryTextSize", strSQL)
        End If
        strSQL = "Alter Table JobDefaults " & _
                   "Add Column Accuracy Integer "

        If ExecuteQuery("AddNestSupportFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET Accuracy = 1"
            ExecuteQuery("AddNestSupportFieldDefault-Accuracy", strSQL)
        End If
        strSQL = "Alter Table JobDefaults " & _
                   "Add Column FileFormat Text(50) "

        If ExecuteQuery("AddNestSupportFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET FileFormat = 'DXF'"
            ExecuteQuery("AddNestSupportFieldDefault-FileFormat", strSQL)
        End If
    End Function

#End Region

#Region "ShapeDone 31013"

    ''' <summary>
    ''' Adds two SystemDefaults columns, a folder path and an on/off switch, each with its own
    ''' guard. If one already exists, the other is still added.
    ''' </summary>
    Public Function AddSystemDefaults_ShapeDone() As Boolean
        Dim strSQL As String

        strSQL = "Alter Table SystemDefaults " &
                   "Add Column ShapeDoneFolder text(254) "

        If ExecuteQuery("AddShapeDoneFieldSystemDefaults", strSQL) = True Then
            ' The base folder comes from objCommonSettings.RCIMWork, with single quotes doubled so
            ' the SQL literal stays intact. For example, a base of C:\Shop's becomes
            ' 'C:\Shop''s\Automation\ShapeDone' in the SQL and is stored as
            ' C:\Shop's\Automation\ShapeDone. A base that ends in a backslash would give a doubled
            ' separator.
            strSQL = "UPDATE SystemDefaults SET ShapeDoneFolder = '" & Replace(objCommonSettings.RCIMWork, "'", "''") & "\Automation\ShapeDone'"
            ExecuteQuery("AddShapeDoneFieldSystemDefaults-ShapeDoneFolder", strSQL)
        End If

        strSQL = "Alter Table SystemDefaults " &
                   "Add Column ShapeDone bit "

        If ExecuteQuery("AddShapeDoneFieldSystemDefaults", strSQL) = True Then
            ' The switch starts FALSE, so the folder path is stored without being turned on.
            strSQL = "UPDATE SystemDefaults SET ShapeDone = FALSE"
            ExecuteQuery("AddShapeDoneFieldSystemDefaults-ShapeDone", strSQL)
        End If

    End Function

    Public Function AddJobRecord_ShapeDone() As Boolean
        Dim strSQL As String

        ' Existing jobs start with ShapeDone False.
        strSQL = "Alter Table JobRecord " &
                   "Add Column ShapeDone bit "

        If ExecuteQuery("AddShapeDoneFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET ShapeDone = 'False' "
            ExecuteQuery("AddShapeDoneFieldJob", strSQL)
        End If

    End Function

    Public Function AddShapeDoneFieldDefault() As Boolean

        Dim strSQL As String

        ' JobDefaults counterpart of AddJobRecord_ShapeDone, also False.
        strSQL = "Alter Table JobDefaults " &
                  "Add Column ShapeDone bit "

        If ExecuteQuery("AddShapeDoneFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET ShapeDone = 'False' "
            ExecuteQuery("AddShapeDoneFieldDefault", strSQL)
        End If

    End Function

#End Region

#Region "ShapeDone 31014"

    Public Function AddPartRecord_ShapeDone() As Boolean

        Dim strSQL As String

        ' Every existing part starts with ShapeDone False. The PartRecord column is independent of
        ' the JobRecord and JobDefaults columns of the same name.
        strSQL = "Alter Table PartRecord " &
                   "Add Column ShapeDone bit "

        If ExecuteQuery("AddShapeDoneFieldPartRecord", strSQL) = True Then
            strSQL = "UPDATE PartRecord SET ShapeDone = 'False' "
            ExecuteQuery("AddShapeDoneFieldPartRecord", strSQL)
        End If
    End Function

#End Region

#Region " SheetOrgin 27708"

    Public Function AddJobRecord_SheetOrgin() As Int16 ' WR27708 

        Dim strSQL As String

        ' The column is spelled SheetOrgin in the database, so any code that reads it must use
        ' that spelling. Existing jobs get 1.
        strSQL = "Alter Table JobRecord " &
                   "Add Column SheetOrgin Integer "

        If ExecuteQuery("AddSheetOrginFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET SheetOrgin = 1 "
            ExecuteQuery("AddSheetOrginFieldJob", strSQL)
        End If
    End Function

    Public Function AddJobDefaults_SheetOrgin() As Int16 ' WR27708 

        Dim strSQL As String

        ' JobDefaults counterpart, also starting at 1.
        strSQL = "Alter Table JobDefaults " &
                  "Add Column SheetOrgin Integer "

        If ExecuteQuery("AddSheetOrginFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET SheetOrgin = 1 "
            ExecuteQuery("AddSheetOrginFieldDefault", strSQL)
        End If
    End Function

#End Region

#Region "Add PartShapeDone to default and Job 23001"

    Public Function AddPartShapeDoneFieldDefault() As Boolean
        Dim strSQL As String

        ' Existing defaults start with PartShapeDone False.
        strSQL = "Alter Table JobDefaults " &
                   "Add Column PartShapeDone bit "

        If ExecuteQuery("AddPartShapeDoneFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET PartShapeDone = 'False' "
            ExecuteQuery("AddPartShapeDoneFieldDefault", strSQL)
        End If

    End Function

    Public Function AddPartShapeDoneFieldJob() As Boolean
        Dim strSQL As String

        ' JobRecord counterpart, also False.
        strSQL = "Alter Table JobRecord " &
                   "Add Column PartShapeDone bit "

        If ExecuteQuery("AddPartShapeDoneFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET PartShapeDone = 'False' "
            ExecuteQuery("AddPartShapeDoneFieldDefault", strSQL)
        End If
    End Function

#End Region

#Region "WR 29926 - Add location for auto nest to system defaults"
    Public Function AddAutoNestPartsLocSystemDefaults() As Boolean
        Dim strSQL As String

        ' AutoNestPartsPath holds up to 254 characters and starts as an empty string, not Null.
        strSQL = "Alter Table SystemDefaults " &
                   "Add Column AutoNestPartsPath text(254)"

        If ExecuteQuery("AddAutoNestPartsLocSystemDefaults", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET AutoNestPartsPath = ''"
            ExecuteQuery("AddAutoNestPartsLocSystemDefaults", strSQL)
        End If

    End Function

#End Region

#Region "WR30471 - Add outside layer prefix option to system defaults"
    Public Function AddLayerPrefixSystemDefaults() As Boolean
        Dim strSQL As String

        ' OutSideLayerPrefix starts False, so the option is off for the existing settings row or
        ' rows.
        strSQL = "Alter Table SystemDefaults " &
                   "Add Column OutSideLayerPrefix bit "

        If ExecuteQuery("AddLayerPrefixSystemDefaults", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET OutSideLayerPrefix = 'False' "
            ExecuteQuery("AddLayerPrefixSystemDefaults", strSQL)
        End If

    End Function

#End Region

#Region "WR 26786 - Add SheetNumberPersist to job"
    Public Function AddSheetNumberPersistFieldJob() As Boolean

        Dim strSQL As String

        ' Existing jobs start with SheetNumberPersist False.
        strSQL = "Alter Table JobRecord " &
                    "Add Column SheetNumberPersist Bit "

        If ExecuteQuery("AddSheetNumberPersistFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET SheetNumberPersist = 'False' "
            ExecuteQuery("AddSheetNumberPersistFieldJob", strSQL)
        End If

    End Function

    Public Function AddSheetNumberPersistFieldDefault() As Boolean
        Dim strSQL As String

        ' JobDefaults counterpart, also False.
        strSQL = "Alter Table JobDefaults " & _
                    "Add Column SheetNumberPersist Bit "

        If ExecuteQuery("AddSheetNumberPersistFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET SheetNumberPersist = 'False' "
            ExecuteQuery("AddSheetNumberPersistFieldDefault", strSQL)
        End If

    End Function
#End Region

#Region "WR 27564 - Adding additional labels field Text(99) to the Part Record table and setting the default to nothing"

    ''' <summary>
    ''' Adds LabelInfo5 through LabelInfo8 to PartRecord, each Text(99) with an empty-string
    ''' backfill. Each column has its own guard, so a repeat call that finds LabelInfo5 already
    ''' present still adds any of the later three that are missing.
    ''' </summary>
    Public Function AddAdditionalLabelFieldPartRecord() As Boolean
        Dim strSQL As String

        ' Each label field holds at most 99 characters; a 100-character label cannot be stored.
        strSQL = "Alter Table PartRecord " &
                   "Add Column LabelInfo5 Text(99) "

        If ExecuteQuery("AddShapeDoneFieldPartRecord", strSQL) = True Then
            strSQL = "UPDATE PartRecord SET LabelInfo5 = '' "
            ExecuteQuery("AddShapeDoneFieldPartRecord", strSQL)
        End If

        strSQL = "Alter Table PartRecord " &
                   "Add Column LabelInfo6 Text(99) "

        If ExecuteQuery("AddShapeDoneFieldPartRecord", strSQL) = True Then
            strSQL = "UPDATE PartRecord SET LabelInfo6 = '' "
            ExecuteQuery("AddShapeDoneFieldPartRecord", strSQL)
        End If

        strSQL = "Alter Table PartRecord " &
                   "Add Column LabelInfo7 Text(99) "

        If ExecuteQuery("AddShapeDoneFieldPartRecord", strSQL) = True Then
            strSQL = "UPDATE PartRecord SET LabelInfo7 = '' "
            ExecuteQuery("AddShapeDoneFieldPartRecord", strSQL)
        End If

        strSQL = "Alter Table PartRecord " &
                   "Add Column LabelInfo8 Text(99) "

        If ExecuteQuery("AddShapeDoneFieldPartRecord", strSQL) = True Then
            strSQL = "UPDATE PartRecord SET LabelInfo8 = '' "
            ExecuteQuery("AddShapeDoneFieldPartRecord", strSQL)
        End If
    End Function

#End Region

#Region "WR 30444 - Add option to turn off Summary Report in Nester"

    Public Function AddPrintJobReportsFieldJob() As Boolean

        Dim strSQL As String

        ' Existing jobs start with PrintJobReports False.
        strSQL = "Alter Table JobRecord " &
                    "Add Column PrintJobReports Bit "

        If ExecuteQuery("AddPrintJobReportsFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET PrintJobReports = 'False' "
            ExecuteQuery("AddPrintJobReportsFieldJob", strSQL)
        End If

    End Function

    Public Function AddPrintJobReportsFieldDefault() As Boolean
        Dim strSQL As String

        ' JobDefaults counterpart, also False.
        strSQL = "Alter Table JobDefaults " & "Add Column PrintJobReports Bit "

        If ExecuteQuery("AddPrintJobReportsFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET PrintJobReports = 'False' "
            ExecuteQuery("AddPrintJobReportsFieldJob", strSQL)
        End If

    End Function

#End Region

#Region "WR 32098 - Add General setting to Enable TiaraSS"
    Public Function AddEnableTiaraSSFieldSystemDefault() As Boolean
        Dim strSQL As String

        ' EnableTiaraSS starts False in SystemDefaults.
        strSQL = "Alter Table SystemDefaults " & "Add Column EnableTiaraSS Bit "

        If ExecuteQuery("AddEnableTiaraSSFieldSystemDefault", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET EnableTiaraSS = 'False' "
            ExecuteQuery("AddEnableTiaraSSFieldSystemDefault", strSQL)
        End If

    End Function
#End Region

#Region "WR25947 - Add StartPointLong to enable start point cuts on the long side of a part."

    Public Function AddStartPointLongFieldDefault() As Boolean
        Dim strSQL As String

        ' Existing defaults start with StartPointLong False.
        strSQL = "Alter Table JobDefaults " &
                   "Add Column StartPointLong Bit "

        If ExecuteQuery("AddStartPointLongFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET StartPointLong = 'False' "
            ExecuteQuery("AddStartPointLongFieldDefault", strSQL)
        End If
    End Function

    Public Function AddStartPointLongFieldJob() As Boolean
        Dim strSQL As String

        ' JobRecord counterpart, also False.
        strSQL = "Alter Table JobRecord " &
                   "Add Column StartPointLong Bit "

        If ExecuteQuery("AddStartPointLongFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET StartPointLong = 'False' "
            ExecuteQuery("AddStartPointLongFieldJob", strSQL)
        End If
    End Function

#End Region

#Region "WR 32068 - Add Material Handling Code to materials"
    Public Function AddMaterialHandlingCodeFieldMaterials() As Boolean
        Dim strSQL As String

        ' MaterialHandlingCode is text(4), so codes are at most four characters: 'AB12' fits and
        ' 'AB123' does not. Existing materials start with an empty code.
        strSQL = "Alter Table Materials " &
                   "Add Column MaterialHandlingCode text(4)"

        If ExecuteQuery("AddMaterialHandlingCodeFieldMaterials", strSQL) = True Then
            strSQL = "UPDATE Materials SET MaterialHandlingCode = ''"
            ExecuteQuery("AddMaterialHandlingCodeFieldMaterials", strSQL)
        End If
    End Function

    Public Function AddEnableMaterialHandlingFieldSystemDefault() As Boolean
        Dim strSQL As String

        ' The SystemDefaults switch for material handling starts False.
        strSQL = "Alter Table SystemDefaults " &
                   "Add Column EnableMaterialHandling bit"

        If ExecuteQuery("AddEnableMaterialHandlingFieldSystemDefault", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET EnableMaterialHandling = 'False'"
            ExecuteQuery("AddEnableMaterialHandlingFieldSystemDefault", strSQL)
        End If
    End Function
#End Region

#Region "WR 14088 - Add Enable G-Code Scanning to system defaults"

    Public Function AddEnableGCodeScanningFieldSystemDefault() As Boolean
        Dim strSQL As String

        ' EnableGCodeScanning starts False.
        strSQL = "Alter Table SystemDefaults " &
                   "Add Column EnableGCodeScanning bit"

        If ExecuteQuery("AddEnableGCodeScanningFieldSystemDefault", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET EnableGCodeScanning = 'False' "
            ExecuteQuery("AddEnableGCodeScanningFieldSystemDefault", strSQL)
        End If
    End Function

#End Region

#Region "WR 332072 - Add Bridge Info to Job Code Setup"
    Public Function AddBridgeFieldJob() As Boolean
        Dim strSQL As String

        ' The bridge settings that follow come as JobRecord and JobDefaults pairs. Bridge itself
        ' starts False.
        strSQL = "Alter Table JobRecord " &
                   "Add Column Bridge bit"

        If ExecuteQuery("AddBridgeFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET Bridge = 'False' "
            ExecuteQuery("AddBridgeFieldJob", strSQL)
        End If
    End Function

    Public Function AddBridgeFieldDefault() As Boolean
        Dim strSQL As String

        ' JobDefaults counterpart of the Bridge flag, also False.
        strSQL = "Alter Table JobDefaults " &
                   "Add Column Bridge bit"

        If ExecuteQuery("AddBridgeFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET Bridge = 'False' "
            ExecuteQuery("AddBridgeFieldDefault", strSQL)
        End If
    End Function

    Public Function AddBridgeWidthJob() As Boolean
        Dim strSQL As String

        ' BridgeWidth is a real column, so it holds fractional widths. Existing jobs start at 0.
        strSQL = "Alter Table JobRecord " &
                   "Add Column BridgeWidth real"

        If ExecuteQuery("AddBridgeWidthJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET BridgeWidth = 0"
            ExecuteQuery("AddBridgeWidthJob", strSQL)
        End If
    End Function

    Public Function AddBridgeWidthDefault() As Boolean
        Dim strSQL As String

        ' JobDefaults counterpart, also 0.
        strSQL = "Alter Table JobDefaults " &
                   "Add Column BridgeWidth real"

        If ExecuteQuery("AddBridgeWidthDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET BridgeWidth = 0"
            ExecuteQuery("AddBridgeWidthDefault", strSQL)
        End If
    End Function

    Public Function AddMinCornerOffsetJob() As Boolean
        Dim strSQL As String

        ' MinCornerOffset is an integer column with a starting value of 90 for existing jobs.
        strSQL = "Alter Table JobRecord " &
                   "Add Column MinCornerOffset Integer"

        If ExecuteQuery("AddMinCornerOffsetJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET MinCornerOffset = 90"
            ExecuteQuery("AddMinCornerOffsetJob", strSQL)
        End If
    End Function

    Public Function AddMinCornerOffsetDefault() As Boolean
        Dim strSQL As String

        ' JobDefaults counterpart, also 90.
        strSQL = "Alter Table JobDefaults " &
                   "Add Column MinCornerOffset Integer"

        If ExecuteQuery("AddMinCornerOffsetDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET MinCornerOffset = 90"
            ExecuteQuery("AddMinCornerOffsetDefault", strSQL)
        End If
    End Function

    Public Function AddMinAngleJob() As Boolean
        Dim strSQL As String

        ' MinAngle is an integer column starting at 50.
        strSQL = "Alter Table JobRecord " &
                   "Add Column MinAngle Integer"

        If ExecuteQuery("AddMinAngleJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET MinAngle = 50"
            ExecuteQuery("AddMinAngleJob", strSQL)
        End If
    End Function

    Public Function AddMinAngleDefault() As Boolean
        Dim strSQL As String

        ' JobDefaults counterpart, also 50.
        strSQL = "Alter Table JobDefaults " &
                   "Add Column MinAngle Integer"

        If ExecuteQuery("AddMinAngleDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET MinAngle = 50"
            ExecuteQuery("AddMinAngleDefault", strSQL)
        End If
    End Function

    Public Function AddMinBridgePerPartJob() As Boolean
        Dim strSQL As String

        ' MinBridgePerPart starts at 2 for every existing job.
        strSQL = "Alter Table JobRecord " &
                   "Add Column MinBridgePerPart Integer"

        If ExecuteQuery("AddMinBridgePerPartJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET MinBridgePerPart = 2"
            ExecuteQuery("AddMinBridgePerPartJob", strSQL)
        End If
    End Function

    Public Function AddMinBridgePerPartDefault() As Boolean
        Dim strSQL As String

        ' JobDefaults counterpart, also 2.
        strSQL = "Alter Table JobDefaults " &
                   "Add Column MinBridgePerPart Integer"

        If ExecuteQuery("AddMinBridgePerPartDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET MinBridgePerPart = 2"
            ExecuteQuery("AddMinBridgePerPartDefault", strSQL)
        End If
    End Function

#End Region

#Region "WR 28633 - Add Auto Print to system defaults"

    Public Function AddReportPrinterDefault() As Boolean
        Dim strSQL As String

        ' DefaultPrinter is created here as text(99) and starts empty. IncreaseDefaultPrinterText
        ' later widens it to 254 and fails unless this method has run first.
        strSQL = "Alter Table SystemDefaults " &
                   "Add Column DefaultPrinter text(99) "

        If ExecuteQuery("AddReportPrinterDefault", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET DefaultPrinter = '' "
            ExecuteQuery("AddReportPrinterDefault", strSQL)
        End If
    End Function

    Public Function AddAutoPrintLimitCheckReportDefault() As Boolean
        Dim strSQL As String

        ' AutoPrintLimitCheckRpt starts False.
        strSQL = "Alter Table SystemDefaults " &
                   "Add Column AutoPrintLimitCheckRpt bit "

        If ExecuteQuery("AddAutoPrintLimitCheckReportDefault", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET AutoPrintLimitCheckRpt = 'False' "
            ExecuteQuery("AddAutoPrintLimitCheckReportDefault", strSQL)
        End If
    End Function

#End Region

#Region "WR 31008 - Add Code As Single Part and Nest as Part to Job Setups"

    Public Function AddCodeAsSinglePartFieldDefault() As Boolean
        Dim strSQL As String

        ' CodeAsSinglePart starts False while NestPart, below, starts True, so existing defaults
        ' nest parts and do not code them singly.
        strSQL = "Alter Table JobDefaults " &
                   "Add Column CodeAsSinglePart Bit "

        If ExecuteQuery("AddCodeAsSinglePartFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET CodeAsSinglePart ='False' "
            ExecuteQuery("AddCodeAsSinglePartFieldDefault", strSQL)
        End If

    End Function

    Public Function AddNestPartFieldDefault() As Boolean
        Dim strSQL As String

        ' NestPart is backfilled True, unlike its partner CodeAsSinglePart.
        strSQL = "Alter Table JobDefaults " &
                   "Add Column NestPart Bit "

        If ExecuteQuery("AddNestPartFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET NestPart = 'True' "
            ExecuteQuery("AddNestPartFieldDefault", strSQL)
        End If

    End Function

    Public Function AddCodeAsSinglePartFieldJob() As Boolean
        Dim strSQL As String

        ' JobRecord counterpart, starting False like the defaults version.
        strSQL = "Alter Table JobRecord " &
                   "Add Column CodeAsSinglePart Bit "

        If ExecuteQuery("AddCodeAsSinglePartFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET CodeAsSinglePart ='False' "
            ExecuteQuery("AddCodeAsSinglePartFieldJob", strSQL)
        End If
    End Function

    Public Function AddNestPartFieldJob() As Boolean
        Dim strSQL As String

        ' JobRecord counterpart, starting True like the defaults version.
        strSQL = "Alter Table JobRecord " &
                   "Add Column NestPart Bit "

        If ExecuteQuery("AddNestPartFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET NestPart = 'True' "
            ExecuteQuery("AddNestPartFieldJob", strSQL)
        End If
    End Function

#End Region

#Region "WR 33210 - Add Setting to Cut Common Lines to the Fittings Maker "
    Public Function AddCommonLineFieldJob() As Boolean
        Dim strSQL As String

        ' Existing jobs start with CommonLine False.
        strSQL = "Alter Table JobRecord " &
                   "Add Column CommonLine bit"

        If ExecuteQuery("AddCommonLineFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET CommonLine = 'False'"
            ExecuteQuery("AddCommonLineFieldJob", strSQL)
        End If

    End Function

    Public Function AddCommonLineFieldDefault() As Boolean
        Dim strSQL As String

        ' JobDefaults counterpart, also False.
        strSQL = "Alter Table JobDefaults " &
                   "Add Column CommonLine bit"

        If ExecuteQuery("AddCommonLineFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET CommonLine = 'False'"
            ExecuteQuery("AddCommonLineFieldJob", strSQL)
        End If
    End Function
#End Region

#Region "WR - 31504 - Add Nest and Code Single Part to Default and Job"


    Public Function AddNestAndCodeSinglePartFieldDefault() As Boolean
        Dim strSQL As String

        ' This backfill uses the number 0, which Jet reads as false for a Bit column.
        strSQL = "Alter Table JobDefaults " &
                   "Add Column NestAndCodeSinglePart Bit "

        If ExecuteQuery("AddNestAndCodeSinglePartFieldDefault", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET NestAndCodeSinglePart = 0"
            ExecuteQuery("AddNestAndCodeSinglePartFieldDefault", strSQL)
        End If
    End Function

    Public Function AddNestAndCodeSinglePartFieldJob() As Boolean
        Dim strSQL As String

        ' JobRecord counterpart, also 0.
        strSQL = "Alter Table JobRecord " &
                   "Add Column NestAndCodeSinglePart Bit "

        If ExecuteQuery("AddNestAndCodeSinglePartFieldJob", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET NestAndCodeSinglePart = 0"
            ExecuteQuery("AddNestAndCodeSinglePartFieldJob", strSQL)
        End If
    End Function

#End Region

#Region "WR 33418 - Add include dynamic variables to system defaults"
    Public Function AddIncludeDynVarsFieldSystemDefault() As Boolean
        Dim strSQL As String

        ' IncludeDynVars starts False in SystemDefaults.
        strSQL = "Alter Table SystemDefaults " &
                   "Add Column IncludeDynVars bit"

        If ExecuteQuery("AddIncludeDynVarsFieldSystemDefault", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET IncludeDynVars ='False' "
            ExecuteQuery("AddIncludeDynVarsFieldSystemDefault", strSQL)
        End If

    End Function
#End Region

#Region "WR 34270 - Add Material Description Code to System Defaults"

    Public Function AddMatDescCodeSystemDefaults() As Boolean
        Dim strSQL As String

        ' MatDescCode is an integer column starting at 0.
        strSQL = "Alter Table SystemDefaults " & _
                   "Add Column MatDescCode Integer"

        If ExecuteQuery("AddMatDescCodeSystemDefaults", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET MatDescCode = 0"
            ExecuteQuery("AddMatDescCodeSystemDefaults_Part2", strSQL)
        End If

    End Function
#End Region

#Region "WR 24669 - Add material id to part"
    Public Function AddMaterialIdPartRecord() As Boolean

        'Added as type Long like in the materials table.
        Dim strSQL As String
        strSQL = "Alter Table PartRecord " &
                   "Add Column MaterialId Long"

        ' This ALTER's result is not checked, so the join update below also runs on repeat calls,
        ' when the column already exists.
        ExecuteQuery("AddMaterialIdPartRecord", strSQL)

        ' Matches each part to a material by description text and copies that material's id. For
        ' example, a part with PartMaterial 'Steel 10' and a Materials row with MatDesc 'Steel 10'
        ' and MaterialId 7 gets 7. A part whose PartMaterial matches no MatDesc keeps its current
        ' value, which is Null on the first run, and each call re-derives the ids from the current
        ' Materials rows.
        strSQL = "UPDATE PartRecord " &
                   "INNER JOIN Materials " &
                    "ON PartRecord.PartMaterial=Materials.MatDesc " &
                    "SET PartRecord.MaterialId = materials.MaterialId;"

        ExecuteQuery("AddMaterialIdPartRecord_Part2", strSQL)

    End Function

#End Region

#Region "BUG 4211 - Add MatDesc to MatCrossRef"

    Public Function AddMatDescMatCrossRef() As Boolean
        Dim strSQL As String

        ' Needs MatCrossRef to exist, so AddMatCrossRefTable must have run first. Otherwise the
        ' ALTER fails and nothing is backfilled.
        strSQL = "Alter Table MatCrossRef " &
                   "Add Column MatDesc text(50)"

        If ExecuteQuery("AddMatDescMatCrossRef", strSQL) = True Then

            ' Existing cross-reference rows get an empty description, not Null.
            strSQL = "UPDATE MatCrossRef SET MatDesc = ''"

            ExecuteQuery("AddMatDescMatCrossRef", strSQL)


        End If
    End Function
#End Region

#Region "35509 - Add Deleted field to materials table"
    Public Function AddDeletedField_Materials() As Boolean
        Dim strSQL As String

        ' Every existing material starts with Deleted False, so none drop out of any filter on
        ' this flag.
        strSQL = "Alter Table Materials " &
                   "Add Column Deleted bit"

        If ExecuteQuery("AddDeletedField_Materials", strSQL) = True Then
            strSQL = "UPDATE Materials SET Deleted = 'False' "
            ExecuteQuery("AddDeletedField_Materials", strSQL)
        End If
    End Function
#End Region

#Region "WR 32561 - Add batched job folder to folder structure table"
    Public Sub AddBatchedJobsFolder()
        Dim strSQL As String

        ' Inserts one root-level folder row, BatchedJobs, with FolderGUID '1', level 0 and an
        ' empty parent. Level is bracketed so that Jet reads it as a column name. There is no
        ' guard, so whether a second call adds a second row depends on the FolderStructure table's
        ' own keys. CreateDate is the current date as text in the machine's short date format,
        ' which makes the stored value depend on the Windows regional settings.
        strSQL = "INSERT INTO FolderStructure (FolderGUID, FolderName, FolderDesc, CreateDate, SubordinateTo, [Level]) " & ControlChars.CrLf &
                    "SELECT '1', 'BatchedJobs', '', '" & Now.Date.ToShortDateString & "', '', 0"

        ExecuteQuery("AddBatchedJobsFolder", strSQL)
    End Sub
#End Region

#Region "Add limit checker results table"
    Public Function AddLimitCheckerResultsTable() As Boolean
        Dim strSQL As String
        Dim strIndex As String
        Dim CreateString As String

        ' Every result field is text, so the values compare as strings: '10' sorts before '9'
        ' unless a reader converts them. LineNum allows seven characters and the limit fields ten;
        ' longer values cannot be stored. The table has no key, and a repeat call fails quietly at
        ' CREATE.
        strSQL = "Create Table LimitCheckerResults " &
                   "(LimitGUID text (50), " &
                   "CodeFile text (100), " &
                   "LineNum text(7), " &
                   "Axis text (5), " &
                   "EffectiveValue text (10), " &
                   "LowerLimit text (10), " &
                   "UpperLimit text (10)) "

        strIndex = ""

        CreateString = strSQL & ControlChars.Cr & strIndex

        ' Only the CREATE statement runs; the table gets no index.
        ExecuteQuery("AddLimitCheckerResultsTable", strSQL)
    End Function
#End Region

#Region "WR 31596 - Add User Buttons Table to Main Database"
    Public Function AddUserButtonsTable() As Boolean
        Dim strSQL As String
        Dim strIndex As String
        Dim CreateString As String

        ' description allows 20 characters and path 100. The seeded path
        ' '\Automation\Samples\DWGs' adds 24 characters to the base folder, so a base longer than
        ' 76 characters overflows that row, and only that insert fails.
        strSQL = "Create Table UserButtons " &
                   "(ButtonsID autoincrement, " &
                   "description text (20), " &
                   "path text(100)) "

        strIndex = ""

        CreateString = strSQL & ControlChars.Cr & strIndex

        ' The six seed rows are inserted only when the table was just created, so a repeat call
        ' adds no duplicate buttons. ButtonsID is filled automatically for each row.
        If ExecuteQuery("AddUserButtonsTable", strSQL) = True Then

            ' The first button points at the base folder itself. Quotes in the path are doubled
            ' for the SQL literal, as in AddSystemDefaults_ShapeDone.
            strSQL = "INSERT INTO UserButtons (description, path) " &
               "SELECT 'rcim_work', '" & Replace(objCommonSettings.RCIMWork, "'", "''") & "'"

            ExecuteQuery("AddUserButtonsTable", strSQL)


            ' This row stores the same base path as the first, under a different caption.
            strSQL = "INSERT INTO UserButtons (description, path) " &
                "SELECT 'Router-SELTEVIA', '" & Replace(objCommonSettings.RCIMWork, "'", "''") & "'"
            ExecuteQuery("AddUserButtonsTable", strSQL)

            ' The remaining four rows point at subfolders under Automation. Each insert stands
            ' alone, so one failure does not stop the rest.
            strSQL = "INSERT INTO UserButtons (description, path) " &
                "SELECT 'Samples', '" & Replace(objCommonSettings.RCIMWork, "'", "''") & "\Automation\Samples'"
            ExecuteQuery("AddUserButtonsTable", strSQL)

            strSQL = "INSERT INTO UserButtons (description, path) " &
                "SELECT 'DWGs', '" & Replace(objCommonSettings.RCIMWork, "'", "''") & "\Automation\Samples\DWGs'"
            ExecuteQuery("AddUserButtonsTable", strSQL)

            strSQL = "INSERT INTO UserButtons (description, path) " &
                "SELECT 'DXFs', '" & Replace(objCommonSettings.RCIMWork, "'", "''") & "\Automation\Samples\DXFs'"
            ExecuteQuery("AddUserButtonsTable", strSQL)

            strSQL = "INSERT INTO UserButtons (description, path) " &
                "SELECT 'SCNs', '" & Replace(objCommonSettings.RCIMWork, "'", "''") & "\Automation\Samples\SCNs'"
            ExecuteQuery("AddUserButtonsTable", strSQL)

        End If

    End Function
#End Region

#Region "WR 27565 - Add Labels_DBF Table to AutoAnnounciator Table"
    Public Function AddLabels_DBFTable() As Boolean
        Dim strSQL As String
        Dim strIndex As String
        Dim CreateString As String

        ' Twenty-two text(255) columns named field1 to field22, with no key or index, so duplicate
        ' rows are allowed.
        strSQL = "Create Table Labels_DBF " &
                   "(field1 text(255), " &
                   "field2 text(255), " &
                   "field3 text(255), " &
                   "field4 text(255), " &
                   "field5 text(255), " &
                   "field6 text(255), " &
                   "field7 text(255), " &
                   "field8 text(255), " &
                   "field9 text(255), " &
                   "field10 text(255), " &
                   "field11 text(255), " &
                   "field12 text(255), " &
                   "field13 text(255), " &
                   "field14 text(255), " &
                   "field15 text(255), " &
                   "field16 text(255), " &
                   "field17 text(255), " &
                   "field18 text(255), " &
                   "field19 text(255), " &
                   "field20 text(255), " &
                   "field21 text(255), " &
                   "field22 text(255)) "

        strIndex = ""

        CreateString = strSQL & ControlChars.Cr & strIndex

        ' Unguarded: on a database that already has the table the CREATE fails and nothing else
        ' happens.
        ExecuteQuery("AddLabels_DBFTable", strSQL)
    End Function
#End Region

#Region "WR 28633 - Increase Default Printer text"
    Public Function IncreaseDefaultPrinterText() As Boolean
        Dim strSQL As String

        ' Widens DefaultPrinter from the text(99) created by AddReportPrinterDefault to 254
        ' characters. It fails quietly if that column is absent.
        strSQL = "Alter Table SystemDefaults " &
                   "Alter Column DefaultPrinter Text(254) "

        ExecuteQuery("IncreaseDefaultPrinterText", strSQL)
    End Function
#End Region

#Region "WR 36462 - Save Window Preferences"
    ''' <summary>
    ''' Adds five integer window and layout sizes to SystemDefaults, each with its own guard. The
    ''' starting values are 1000, 662, 215, 363 and 390.
    ''' </summary>
    Public Function AddWindowPreferencesSystemDefault() As Boolean
        Dim strSQL As String

        ' WindowWidth and WindowHeight start at 1000 and 662, so the saved window size begins as
        ' 1000 by 662 until the user changes it.
        strSQL = "Alter Table SystemDefaults " &
                   "Add Column WindowWidth Integer"
        If ExecuteQuery("AddWindowPreferencesSystemDefault_WindowWidth", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET WindowWidth = 1000"
            ExecuteQuery("AddWindowPreferencesSystemDefault_WindowWidth", strSQL)
        End If

        strSQL = "Alter Table SystemDefaults " &
                   "Add Column WindowHeight Integer"
        If ExecuteQuery("AddWindowPreferencesSystemDefault_WindowHeight", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET WindowHeight = 662"
            ExecuteQuery("AddWindowPreferencesSystemDefault_WindowHeight", strSQL)
        End If

        ' The list, grid and splitter sizes follow the same guarded pattern with their own
        ' starting values.
        strSQL = "Alter Table SystemDefaults " &
                   "Add Column lvJobsHeight Integer"
        If ExecuteQuery("AddWindowPreferencesSystemDefault_lvJobsHeight", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET lvJobsHeight = 215"
            ExecuteQuery("AddWindowPreferencesSystemDefault_lvJobsHeight", strSQL)
        End If

        strSQL = "Alter Table SystemDefaults " &
                   "Add Column dgPartsHeight Integer"
        If ExecuteQuery("AddWindowPreferencesSystemDefault_dgPartsHeight", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET dgPartsHeight = 363"
            ExecuteQuery("AddWindowPreferencesSystemDefault_dgPartsHeight", strSQL)
        End If

        strSQL = "Alter Table SystemDefaults " &
                   "Add Column SplitContainerDistance Integer"
        If ExecuteQuery("AddWindowPreferencesSystemDefault_SplitContainerDistance", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET SplitContainerDistance = 390"
            ExecuteQuery("AddWindowPreferencesSystemDefault_SplitContainerDistance", strSQL)
        End If
    End Function

#End Region

#Region "WR - 36867 Drop the AutoCADPath from database"
    Public Function DropAutoCADPathSystemDefault() As Boolean
        Dim strSQL As String

        ' Drops the column together with all of its stored values. After the first success, later
        ' calls fail inside ExecuteQuery and return quietly.
        strSQL = "Alter Table SystemDefaults " &
                   "Drop Column AutoCADPath "

        ExecuteQuery("DropAutoCADPathSystemDefault", strSQL)
    End Function
#End Region

#Region "35337 - Add Table to save system variable changed entries"

    Public Function AddSysVarChangedEntriesTable() As Boolean
        Dim strSQL As String
        Dim strIndex As String
        Dim CreateString As String

        ' id is filled automatically on insert. Entry_Date_Time is a DateTime column, and Status
        ' is numeric.
        strSQL = "Create Table SysVarChangedEntries " &
                   "(id AutoIncrement, " &
                   "JobGUID Text(50), " &
                    "Description Text(200), " &
                    "Entry_Date_Time DateTime, " &
                    "Status Number, " &
                    "Color Text(20)) "

        strIndex = ""

        CreateString = strSQL & ControlChars.Cr & strIndex

        ' The CREATE result is not checked, so the registry flag below is written whether or not
        ' the table was created.
        ExecuteQuery("AddSysVarChangedEntriesTable", strSQL)

        Dim sPath As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA"
        ' Registry.SetValue creates the key under HKEY_CURRENT_USER if it is missing and stores
        ' the string "True" as the value TableUpdatesAddSysVarChangedEntriesTable. The flag
        ' applies only to the current Windows user.
        Microsoft.Win32.Registry.SetValue(sPath, "TableUpdatesAddSysVarChangedEntriesTable", "True")

    End Function
#End Region

#Region "WR 38564 - Add PAG Materials to system defaults"
    Public Function AddPAGMaterialsSystemDefault() As Boolean
        Dim strSQL As String

        ' PAGMaterials is an integer column starting at 0.
        strSQL = "Alter Table SystemDefaults " &
                   "Add Column PAGMaterials Integer"

        If ExecuteQuery("AddPAGMaterialsSystemDefault", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET PAGMaterials = 0"
            ExecuteQuery("ADDPAGMaterials_Default0", strSQL)
        End If
    End Function
#End Region

#Region "WR- 39009 Add priority into the outsidelayers table"
    Public Function AddPriorityOutsideLayers() As Boolean
        Dim strSQL As String

        ' Priority gets no backfill, so existing OutsideLayers rows hold Null in it. A repeat call
        ' fails quietly at the ALTER.
        strSQL = "Alter Table OutsideLayers " &
                   "Add Column Priority Integer"

        ExecuteQuery("AddPriorityOutsideLayers", strSQL)


    End Function
#End Region

#Region "WR 37064 - Add Part Preview to system defaults"
    Public Function AddEnablePartPreviewFieldSystemDefault() As Boolean
        Dim strSQL As String

        ' EnablePartPreview is backfilled with the nonzero value 1, while most other switches in
        ' this class start off.
        strSQL = "Alter Table SystemDefaults " &
                   "Add Column EnablePartPreview bit"

        If ExecuteQuery("AddEnablePartPreviewFieldSystemDefault_pt1", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET EnablePartPreview = 1"
            ExecuteQuery("AddEnablePartPreviewFieldSystemDefault_pt2", strSQL)
        End If

    End Function
#End Region

#Region "WR 36351 - Add rename layers and small area size to job defaults and job record "

    Public Function AddRenameLayersJobDefaults() As Boolean

        Dim strSQL As String

        ' Existing defaults start with RenameLayers False.
        strSQL = "Alter Table JobDefaults " &
                   "Add Column RenameLayers bit"
        If ExecuteQuery("AddRenameLayersJobDefaults", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET RenameLayers = 'False'"
            ExecuteQuery("AddRenameLayersJobDefaults", strSQL)
        End If
    End Function
    Public Function AddSmallAreaJobDefaults() As Boolean

        Dim strSQL As String

        ' SmallArea is an integer column starting at 200. The JobRecord version below uses the
        ' same value.
        strSQL = "Alter Table JobDefaults " &
                   "Add Column SmallArea Integer"

        If ExecuteQuery("AddSmallAreaJobDefaults", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET SmallArea = 200"
            ExecuteQuery("UpdateSmallAreaJobDefaults", strSQL)
        End If
    End Function
    Public Function AddRenameLayersJobRecord() As Boolean

        Dim strSQL As String

        ' JobRecord counterpart of RenameLayers, also False.
        strSQL = "Alter Table JobRecord " &
                   "Add Column RenameLayers bit"

        If ExecuteQuery("AddRenameLayersJobRecord", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET RenameLayers = 'False'"
            ExecuteQuery("AddRenameLayersJobRecord", strSQL)
        End If
    End Function


    Public Function AddSmallAreaJobRecord() As Boolean

        Dim strSQL As String

        ' JobRecord counterpart, also 200.
        strSQL = "Alter Table JobRecord " &
                   "Add Column SmallArea Integer"
        If ExecuteQuery("AddSmallAreaJobRecord", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET SmallArea = 200"
            ExecuteQuery("UpdateSmallAreaJobRecord", strSQL)
        End If

    End Function

#End Region

#Region "WR 39639 - Rename Edge Allowance to LeftEdgeAllowance then add three other lines called Right, TEdge and Bedge"

    Public Function RenameEdgeAllowance() As Boolean
        Dim strSQL As String

        ' Adds LEdgeAllowance and, only when it is newly added, copies each material's
        ' EdgeAllowance into it. AddEdgeAllowancesMaterial copies from LEdgeAllowance, so this
        ' method must run first.
        strSQL = "ALTER TABLE Materials ADD COLUMN LEdgeAllowance text(50)"

        If ExecuteQuery("RenameEdgeAllowance", strSQL) = True Then
            ' The copy is row by row, so each material keeps its own value, and a Null
            ' EdgeAllowance stays Null.
            strSQL = "UPDATE Materials SET LEdgeAllowance = EdgeAllowance"
            ExecuteQuery("UpdateLEdgeAllowance", strSQL)

            strSQL = "ALTER TABLE Materials DROP COLUMN EdgeAllowance"

        End If

    End Function

    Public Function AddEdgeAllowancesMaterial() As Boolean
        Dim strSQL As String


        ' Adds the right, top and bottom allowances, each with its own guard, and seeds each from
        ' LEdgeAllowance. A material with LEdgeAllowance '0.5' ends with all four sides at '0.5'.
        ' If LEdgeAllowance is missing, each UPDATE fails and the new columns stay Null.
        strSQL = "Alter Table Materials " &
                   "Add Column REdgeAllowance text(50)"

        If ExecuteQuery("AddREdgeAllowance", strSQL) = True Then
            strSQL = "UPDATE Materials SET REdgeAllowance = LEdgeAllowance"
            ExecuteQuery("UpdateREdgeAllowance", strSQL)
        End If

        strSQL = "Alter Table Materials " &
                   "Add Column TEdgeAllowance text(50)"

        If ExecuteQuery("AddTEdgeAllowance", strSQL) = True Then
            strSQL = "UPDATE Materials SET TEdgeAllowance = LEdgeAllowance"
            ExecuteQuery("UpdateTEdgeAllowance", strSQL)
        End If

        strSQL = "Alter Table Materials " &
                   "Add Column BEdgeAllowance text(50)"

        If ExecuteQuery("AddBEdgeAllowance", strSQL) = True Then
            strSQL = "UPDATE Materials SET BEdgeAllowance = LEdgeAllowance"
            ExecuteQuery("UpdateBEdgeAllowance", strSQL)
        End If

    End Function

#End Region

#Region "WR 25993 - Have ability to change the MatDesc to memo instead of Varchar(50)."
    Public Function IncreaseMaterialDescriptionColumnSize() As Boolean
        Dim strSQL As String

        ' Turns MatDesc into a Memo column, lifting the 50-character cap. It has no guard and runs
        ' on every call.
        strSQL = "ALTER TABLE Materials Alter COLUMN MatDesc Memo"

        ExecuteQuery("IncreaseMaterialDescriptionColumnSize", strSQL)

    End Function
#End Region

#Region "WR - 26657 - Rename Disable Scrap to CutScrap in the materials table"

    Public Function RenameDisableScrapMaterials() As Boolean
        Dim strSQL As String


        ' Adds CutScrap and, only when it is newly added, sets it to the inverse of DisableScrap.
        ' The guard matters because a second inversion would flip the values back.
        strSQL = "ALTER TABLE Materials ADD COLUMN CutScrap bit"

        If ExecuteQuery("RenameDisableScrapMaterials", strSQL) = True Then
            ' A material with DisableScrap True gets CutScrap False, and one with DisableScrap
            ' False gets CutScrap True. NOT on a Null DisableScrap gives Null.
            strSQL = "UPDATE Materials SET CutScrap = NOT(DisableScrap)"
            ExecuteQuery("UpdateCutScrap", strSQL)

            strSQL = "ALTER TABLE Materials DROP COLUMN DisableScrap"

        End If

    End Function

#End Region

#Region "WR - 10440 - Add setting in material setup to have tool path use plate scrap."
    Public Function AddUseScrapMaterials() As Boolean
        Dim strSQL As String

        ' Existing materials start with UseScrap False.
        strSQL = "Alter Table Materials " &
                   "Add Column UseScrap bit"

        If ExecuteQuery("AddUseScrapMaterials", strSQL) = True Then
            strSQL = "UPDATE Materials SET UseScrap = 'False'"
            ExecuteQuery("AddUseScrapMaterials", strSQL)
        End If

    End Function
    Public Function AddInventoryScrapMaterials() As Boolean
        Dim strSQL As String

        ' Existing materials start with InventoryScrap False.
        strSQL = "Alter Table Materials " &
                   "Add Column InventoryScrap bit"

        If ExecuteQuery("AddInventoryScrapMaterials", strSQL) = True Then
            strSQL = "UPDATE Materials SET InventoryScrap = 'False'"
            ExecuteQuery("AddInventoryScrapMaterials", strSQL)
        End If

    End Function

    Public Function AddScrapCutDistFromPartMaterials() As Boolean
        Dim strSQL As String

        ' The starting value depends on each material's XDim, so it is set by two UPDATEs with
        ' complementary conditions. Their order does not matter because no row matches both.
        strSQL = "Alter Table Materials " &
                   "Add Column ScrapCutDistFromPart text(50)"

        If ExecuteQuery("AddScrapCutDistFromPartMaterials", strSQL) = True Then
            ' int() drops the fraction before the comparison. An XDim of 599.9 becomes 599 and
            ' gets '1.175', while 600.4 becomes 600 and gets '29' from the next statement. A Null
            ' XDim matches neither condition and stays Null.
            strSQL = "UPDATE Materials SET ScrapCutDistFromPart = '1.175' WHERE int([XDim]) < 600"
            ExecuteQuery("UpdateScrapCutDistFromPart", strSQL)

            strSQL = "UPDATE Materials SET ScrapCutDistFromPart = '29' WHERE int([XDim]) >= 600"
            ExecuteQuery("UpdateScrapCutDistFromPart", strSQL)
        End If

    End Function
#End Region

#Region "36018 - Add Z0IsTop to Materials Table"
    Public Function AddZ0IsTopMaterials() As Boolean
        Dim strSQL As String

        ' Existing materials start with Z0IsTop False.
        strSQL = "Alter Table Materials " &
                   "Add Column Z0IsTop bit"

        If ExecuteQuery("AddZ0IsTopMaterials", strSQL) = True Then
            strSQL = "UPDATE Materials SET Z0IsTop = 'False' "
            ExecuteQuery("AddZ0IsTopMaterials", strSQL)
        End If

    End Function
#End Region

#Region "WR 42851 - Add continuous job id to system defaults"
    Public Function AddContinuousJobIdSystemDefault() As Boolean
        Dim strSQL As String

        ' ContinuousJobId is a Bit column, backfilled with 0, which Jet reads as false.
        strSQL = "Alter Table SystemDefaults " &
                   "Add Column ContinuousJobId bit"

        If ExecuteQuery("AddContinuousJobIdSystemDefault", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET ContinuousJobId = 0"
            ExecuteQuery("UpdateContinuousJobId", strSQL)
        End If
    End Function
#End Region

#Region "43277 - Add Nest Part Rotation options to part record"
    Public Function AddNestPartRotationPart() As Boolean
        Dim strSQL As String

        ' NestPartRotation is text holding a named choice. Existing parts get 'Same as Material',
        ' which fits within the 50-character limit.
        strSQL = "Alter Table PartRecord " &
                   "Add Column NestPartRotation text(50)"

        If ExecuteQuery("AddNestPartRotationPart", strSQL) = True Then
            strSQL = "UPDATE PartRecord SET NestPartRotation = 'Same as Material'"
            ExecuteQuery("UpdateNestPartRotation", strSQL)
        End If

    End Function
#End Region

#Region "43669 - Add Filler Qty to part record"
    Public Function AddFillerQtyPart() As Boolean
        Dim strSQL As String

        ' FillerQty is an integer column starting at 0 for every existing part.
        strSQL = "Alter Table PartRecord " &
                   "Add Column FillerQty integer"

        If ExecuteQuery("AddFillerQtyPart", strSQL) = True Then
            strSQL = "UPDATE PartRecord SET FillerQty = 0"
            ExecuteQuery("UpdateFillerQty", strSQL)
        End If
    End Function
#End Region

#Region "40828 Add subfolder labels option to system defaults"
    Public Function AddSubfolderLabelsSystemDefault() As Boolean
        Dim strSQL As String

        ' The four SubfolderLabels, SubfolderReports, SubfolderNestedDWGs and
        ' SubfolderCodeSingleDWGs methods each add one SystemDefaults switch that starts False.
        strSQL = "Alter Table SystemDefaults " &
                   "Add Column SubfolderLabels bit"

        If ExecuteQuery("AddSubfolderLabelsSystemDefault", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET SubfolderLabels = False"
            ExecuteQuery("UpdateSubfolderLabels", strSQL)
        End If
    End Function
#End Region

#Region "40828 Add subfolder reports option to system defaults"
    Public Function AddSubfolderReportsSystemDefault() As Boolean
        Dim strSQL As String

        ' Same pattern as SubfolderLabels, for reports.
        strSQL = "Alter Table SystemDefaults " &
                   "Add Column SubfolderReports bit"

        If ExecuteQuery("AddSubfolderReportsSystemDefault", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET SubfolderReports = False"
            ExecuteQuery("UpdateSubfolderReports", strSQL)
        End If
    End Function
#End Region

#Region "40828 Add subfolder nested dwgs option to system defaults"

    Public Function AddSubfolderNestedDWGsSystemDefault() As Boolean
        Dim strSQL As String

        ' Same pattern, for nested drawings.
        strSQL = "Alter Table SystemDefaults " &
                   "Add Column SubfolderNestedDWGs bit"

        If ExecuteQuery("AddSubfolderNestedDWGsSystemDefault", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET SubfolderNestedDWGs = False"
            ExecuteQuery("UpdateSubfolderNestedDWGs", strSQL)
        End If
    End Function
#End Region

#Region "40828 Add subfolder code single dwgs option to system defaults"
    Public Function AddSubfolderCodeSingleDWGsSystemDefault() As Boolean
        Dim strSQL As String

        ' Same pattern, for single-coded drawings.
        strSQL = "Alter Table SystemDefaults " &
                   "Add Column SubfolderCodeSingleDWGs bit"

        If ExecuteQuery("AddSubfolderCodeSingleDWGsSystemDefault", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET SubfolderCodeSingleDWGs = False"
            ExecuteQuery("UpdateSubfolderCodeSingleDWGs", strSQL)
        End If
    End Function
#End Region

#Region "44706 Add sequence sort to table"
    Public Function AddSequenceSortJobDefaults() As Boolean
        Dim strSQL As String

        ' SequenceSort is an integer column that starts at 3 in JobDefaults.
        strSQL = "Alter Table JobDefaults " &
                   "Add Column SequenceSort integer"

        If ExecuteQuery("AddSequenceSortJobDefaults", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET SequenceSort = 3"
            ExecuteQuery("UpdateSequenceSort", strSQL)
        End If
    End Function

    Public Function AddSequenceSortJobRecord() As Boolean
        Dim strSQL As String

        ' JobRecord counterpart, also 3.
        strSQL = "Alter Table JobRecord " &
                   "Add Column SequenceSort integer"

        If ExecuteQuery("AddSequenceSortJobRecord", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET SequenceSort = 3"
            ExecuteQuery("UpdateSequenceSort", strSQL)
        End If
    End Function

#End Region

#Region "41951 - Add create summary report option to the tables"

    Public Function AddCreateSummaryReportJobDefaults() As Boolean
        Dim strSQL As String

        ' CreateSummaryReport is backfilled with 0, which Jet reads as false for a Bit column.
        strSQL = "Alter Table JobDefaults " & _
                   "Add Column CreateSummaryReport bit"

        If ExecuteQuery("AddCreateSummaryReportJobDefaults", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET CreateSummaryReport = 0"
            ExecuteQuery("UpdateCreateSummaryReport", strSQL)
        End If
    End Function
    Public Function AddCreateSummaryReportJobRecord() As Boolean
        Dim strSQL As String

        ' JobRecord counterpart, also 0.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column CreateSummaryReport bit"

        If ExecuteQuery("AddCreateSummaryReportJobRecord", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET CreateSummaryReport = 0"
            ExecuteQuery("UpdateCreateSummaryReport", strSQL)
        End If
    End Function

#End Region

#Region "44509 - Add Default Qty to the tables"
    Public Function AddDefaultFillerQtyJobDefaults() As Boolean
        Dim strSQL As String

        ' DefaultFillerQty is an integer column starting at 0.
        strSQL = "Alter Table JobDefaults " & _
                   "Add Column DefaultFillerQty integer"

        If ExecuteQuery("AddDefaultFillerQtyJobRecord", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET DefaultFillerQty = 0"
            ExecuteQuery("UpdateDefaultFillerQty", strSQL)
        End If
    End Function

    Public Function AddDefaultFillerQtyJobRecord() As Boolean
        Dim strSQL As String

        ' JobRecord counterpart, also 0.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column DefaultFillerQty integer"

        If ExecuteQuery("AddDefaultFillerQtyJobRecord", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET DefaultFillerQty = 0"
            ExecuteQuery("UpdateDefaultFillerQty", strSQL)
        End If
    End Function

#End Region

#Region "44999 - Add Default ImpWizard to SystemDefaults"
    Public Function AddDefaultImpWizardSystemDefault() As Boolean

        Dim strSQL As String

        ' Declared as char(50) rather than the text(n) used elsewhere in this class. It starts as
        ' an empty string.
        strSQL = "Alter Table SystemDefaults " & _
                   "Add Column DefaultImpWizard char(50)"

        If ExecuteQuery("AddDefaultImpWizardSystemDefault", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET DefaultImpWizard = ''"
            ExecuteQuery("UpdateDefaultImpWiz", strSQL)
        End If
    End Function

#End Region

#Region "42961 - Add Is Irregular Part in table and Job defaults and Job"

    Public Function AddIsIrregularPartJobDefaults() As Boolean
        Dim strSQL As String

        ' Existing defaults start with IsIrregularPart False.
        strSQL = "Alter Table JobDefaults " & _
                   "Add Column IsIrregularPart bit"

        If ExecuteQuery("AddIsIrregularPartJobDefaults", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET IsIrregularPart = False"
            ExecuteQuery("UpdateIsIrregularPart", strSQL)
        End If

    End Function

    Public Function AddIsIrregularPartJobRecord() As Boolean
        Dim strSQL As String

        ' JobRecord counterpart, also False.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column IsIrregularPart bit"

        If ExecuteQuery("AddIsIrregularPartJobRecord", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET IsIrregularPart = False"
            ExecuteQuery("UpdateIsIrregularPart", strSQL)
        End If
    End Function

#End Region

#Region "42963 - Add Has Backside Part in table and Job defaults and Job"

    Public Function AddHasBacksidePartJobDefaults() As Boolean
        Dim strSQL As String

        ' Existing defaults start with HasBacksidePart False.
        strSQL = "Alter Table JobDefaults " & _
                   "Add Column HasBacksidePart bit"

        If ExecuteQuery("AddHasBacksidePartJobDefaults", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET HasBacksidePart = False"
            ExecuteQuery("UpdateHasBacksidePart", strSQL)
        End If

    End Function

    Public Function AddHasBacksidePartJobRecord() As Boolean
        Dim strSQL As String

        ' JobRecord counterpart, also False.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column HasBacksidePart bit"

        If ExecuteQuery("AddHasBacksidePartJobRecord", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET HasBacksidePart = False"
            ExecuteQuery("UpdateHasBacksidePart", strSQL)
        End If
    End Function


#End Region

#Region "36576 - add labels five to eight to default and job record"
    Public Function AddLabels5_8JobDefaults() As Boolean
        Dim strSQL As String

        ' Adds LabelInfo5 to LabelInfo8 to JobDefaults with separate guards, each Text(99) and
        ' backfilled with an empty string.
        strSQL = "Alter Table JobDefaults " &
                   "Add Column LabelInfo5 Text(99) "

        If ExecuteQuery("AddLabels5_8JobDefaults", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET LabelInfo5 = '' "
            ExecuteQuery("AddLabels5_8JobDefaults", strSQL)
        End If


        strSQL = "Alter Table JobDefaults " &
                   "Add Column LabelInfo6 Text(99) "

        If ExecuteQuery("AddLabels5_8JobDefaults", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET LabelInfo6 = '' "
            ExecuteQuery("AddLabels5_8JobDefaults", strSQL)
        End If


        strSQL = "Alter Table JobDefaults " &
                   "Add Column LabelInfo7 Text(99) "

        If ExecuteQuery("AddLabels5_8JobDefaults", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET LabelInfo7 = '' "
            ExecuteQuery("AddLabels5_8JobDefaults", strSQL)
        End If


        strSQL = "Alter Table JobDefaults " &
                   "Add Column LabelInfo8 Text(99) "

        If ExecuteQuery("AddLabels5_8JobDefaults", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET LabelInfo8 = '' "
            ExecuteQuery("AddLabels5_8JobDefaults", strSQL)
        End If

    End Function

    Public Function AddLabels5_8JobRecord() As Boolean
        Dim strSQL As String

        ' The JobRecord columns are backfilled with a single space ' ', not the empty string used
        ' for JobDefaults and PartRecord. Code that compares the value to '' without trimming sees
        ' the two tables differently.
        strSQL = "Alter Table JobRecord " &
                   "Add Column LabelInfo5 Text(99) "

        If ExecuteQuery("AddLabels5_8JobRecord", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET LabelInfo5 = ' ' "
            ExecuteQuery("AddLabels5_8JobRecord", strSQL)
        End If

        strSQL = "Alter Table JobRecord " &
                  "Add Column LabelInfo6 Text(99) "

        If ExecuteQuery("AddLabels5_8JobRecord", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET LabelInfo6 = ' ' "
            ExecuteQuery("AddLabels5_8JobRecord", strSQL)
        End If

        strSQL = "Alter Table JobRecord " &
                  "Add Column LabelInfo7 Text(99) "

        If ExecuteQuery("AddLabels5_8JobRecord", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET LabelInfo7 = ' ' "
            ExecuteQuery("AddLabels5_8JobRecord", strSQL)
        End If

        strSQL = "Alter Table JobRecord " &
                  "Add Column LabelInfo8 Text(99) "

        If ExecuteQuery("AddLabels5_8JobRecord", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET LabelInfo8 = ' ' "
            ExecuteQuery("AddLabels5_8JobRecord", strSQL)
        End If

    End Function
    Public Function AddLabels5_8LabelCaptions() As Boolean
        Dim strSQL As String

        ' Adds the JobInfo5 to JobInfo8 caption columns. Each starts with a numbered caption,
        ' 'Customer Info 5' through 'Customer Info 8', which fits well within 99 characters.
        strSQL = "Alter Table LabelCaptions " &
                   "Add Column JobInfo5 Text(99) "

        If ExecuteQuery("AddLabels5_8LabelCaptions", strSQL) = True Then
            strSQL = "UPDATE LabelCaptions SET JobInfo5 = 'Customer Info 5' "
            ExecuteQuery("AddLabels5_8LabelCaptions", strSQL)
        End If

        strSQL = "Alter Table LabelCaptions " &
                   "Add Column JobInfo6 Text(99) "

        If ExecuteQuery("AddLabels5_8LabelCaptions", strSQL) = True Then
            strSQL = "UPDATE LabelCaptions SET JobInfo6 = 'Customer Info 6' "
            ExecuteQuery("AddLabels5_8LabelCaptions", strSQL)
        End If

        strSQL = "Alter Table LabelCaptions " &
                   "Add Column JobInfo7 Text(99) "

        If ExecuteQuery("AddLabels5_8LabelCaptions", strSQL) = True Then
            strSQL = "UPDATE LabelCaptions SET JobInfo7 = 'Customer Info 7' "
            ExecuteQuery("AddLabels5_8LabelCaptions", strSQL)
        End If

        strSQL = "Alter Table LabelCaptions " &
                   "Add Column JobInfo8 Text(99) "

        If ExecuteQuery("AddLabels5_8LabelCaptions", strSQL) = True Then
            strSQL = "UPDATE LabelCaptions SET JobInfo8 = 'Customer Info 8' "
            ExecuteQuery("AddLabels5_8LabelCaptions", strSQL)
        End If

    End Function
#End Region
#Region "10434 - Assembly Master Nesting Settings"
    Public Function AddAssemblyUseMasterSettingsJobDefaults() As Boolean
        Dim strSQL As String

        ' Existing defaults start with AssemblyUseMasterSettings False.
        strSQL = "Alter Table JobDefaults " & _
                   "Add Column AssemblyUseMasterSettings bit"

        If ExecuteQuery("AddAssemblyUseMasterSettingsJobDefaults", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET AssemblyUseMasterSettings = False"
            ExecuteQuery("AddAssemblyUseMasterSettingsJobDefaults", strSQL)
        End If

    End Function

    Public Function AddAssemblyUseMasterSettingsJobRecord() As Boolean
        Dim strSQL As String

        ' JobRecord counterpart, also False.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column AssemblyUseMasterSettings bit"

        If ExecuteQuery("AddAssemblyUseMasterSettingsJobRecord", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET AssemblyUseMasterSettings = False"
            ExecuteQuery("AddAssemblyUseMasterSettingsJobRecord", strSQL)
        End If
    End Function

#End Region

#Region "44580 - Add nest master nest vert and horz and layouts per row and summary location and length to default and record"
    Public Function AddNestHorzDisplayJobDefaults() As Boolean
        Dim strSQL As String

        ' The nest display settings below are text(5), so each holds at most five characters:
        ' '1.1' fits and '12.345' does not. NestHorzSpacing starts at '1.1'.
        strSQL = "Alter Table JobDefaults " & _
                   "Add Column NestHorzSpacing text(5)"

        If ExecuteQuery("AddNestHorzDisplayJobDefaults", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET NestHorzSpacing = '1.1'"
            ExecuteQuery("AddNestHorzSpacingJobDefaults", strSQL)
        End If
    End Function

    Public Function AddNestHorzDisplayJobRecord() As Boolean
        Dim strSQL As String

        ' JobRecord counterpart, also '1.1'.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column NestHorzSpacing text(5)"

        If ExecuteQuery("AddNestHorzDisplayJobRecord", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET NestHorzSpacing = '1.1'"
            ExecuteQuery("AddNestHorzDisplayJobRecord", strSQL)
        End If
    End Function

    Public Function AddNestVertDisplayJobDefaults() As Boolean
        Dim strSQL As String

        ' NestVertSpacing starts at '1.2', as text.
        strSQL = "Alter Table JobDefaults " & _
                   "Add Column NestVertSpacing text(5)"

        If ExecuteQuery("AddNestVertDisplayJobDefaults", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET NestVertSpacing = '1.2'"
            ExecuteQuery("AddNestVertDisplayJobDefaults", strSQL)
        End If
    End Function
    Public Function AddNestVertDisplayJobRecord() As Boolean
        Dim strSQL As String

        ' JobRecord counterpart, also '1.2'.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column NestVertSpacing text(5)"

        If ExecuteQuery("AddNestVertDisplayJobRecord", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET NestVertSpacing = '1.2'"
            ExecuteQuery("AddNestVertDisplayJobRecord", strSQL)
        End If
    End Function

    Public Function AddNestLayoutsPerRowJobDefaults() As Boolean
        Dim strSQL As String

        ' NestLayoutsPerRow starts as the text '0'.
        strSQL = "Alter Table JobDefaults " & _
                   "Add Column NestLayoutsPerRow text(5)"

        If ExecuteQuery("AddNestLayoutsPerRowJobDefaults", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET NestLayoutsPerRow = '0'"
            ExecuteQuery("AddNestLayoutsPerRowJobDefaults", strSQL)
        End If
    End Function
    Public Function AddNestLayoutsPerRowJobRecord() As Boolean
        Dim strSQL As String

        ' JobRecord counterpart, also '0'.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column NestLayoutsPerRow text(5)"

        If ExecuteQuery("AddNestLayoutsPerRowJobRecord", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET NestLayoutsPerRow = '0'"
            ExecuteQuery("AddNestLayoutsPerRowJobRecord", strSQL)
        End If
    End Function

    Public Function AddNestSummaryLocationJobDefaults() As Boolean
        Dim strSQL As String

        ' NestSummaryLocation starts as the text '1'.
        strSQL = "Alter Table JobDefaults " & _
                   "Add Column NestSummaryLocation text(5)"

        If ExecuteQuery("AddNestSummaryLocationJobDefaults", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET NestSummaryLocation = '1'"
            ExecuteQuery("AddNestSummaryLocationJobDefaults", strSQL)
        End If
    End Function
    Public Function AddNestSummaryLocationJobRecord() As Boolean
        Dim strSQL As String

        ' JobRecord counterpart, also '1'.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column NestSummaryLocation text(5)"

        If ExecuteQuery("AddNestSummaryLocationJobRecord", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET NestSummaryLocation = '1'"
            ExecuteQuery("AddNestSummaryLocationJobRecord", strSQL)
        End If
    End Function

    Public Function AddNestSummaryLengthJobDefaults() As Boolean
        Dim strSQL As String

        ' NestSummaryLength starts as the text '40', two of its five allowed characters.
        strSQL = "Alter Table JobDefaults " & _
                   "Add Column NestSummaryLength text(5)"

        If ExecuteQuery("AddNestSummaryLengthJobDefaults", strSQL) = True Then
            strSQL = "UPDATE JobDefaults SET NestSummaryLength = '40'"
            ExecuteQuery("AddNestSummaryLengthJobDefaults", strSQL)
        End If
    End Function
    Public Function AddNestSummaryLengthJobRecord() As Boolean
        Dim strSQL As String

        ' JobRecord counterpart, also '40'.
        strSQL = "Alter Table JobRecord " & _
                   "Add Column NestSummaryLength text(5)"

        If ExecuteQuery("AddNestSummaryLengthJobRecord", strSQL) = True Then
            strSQL = "UPDATE JobRecord SET NestSummaryLength = '40'"
            ExecuteQuery("AddNestSummaryLengthJobRecord", strSQL)
        End If
    End Function

#End Region

#Region "42950 - Show Part Properties system default"
    Public Function AddShowPartPropertiesSystemDefault() As Boolean
        Dim strSQL As String

        ' ShowPartProperties starts False in SystemDefaults. As with the other guarded methods, a
        ' repeat call changes nothing.
        strSQL = "Alter Table SystemDefaults " & _
                   "Add Column ShowPartProperties bit"

        If ExecuteQuery("AddShowPartPropertiesSystemDefault", strSQL) = True Then
            strSQL = "UPDATE SystemDefaults SET ShowPartProperties = False"
            ExecuteQuery("AddShowPartPropertiesSystemDefault", strSQL)
        End If

    End Function
#End Region

End Class
