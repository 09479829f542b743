' Loads one worksheet of a spreadsheet through the Jet OLE DB provider into a grid, lets the user
' map each column to an import field with a drop-down in the grid's first row, and turns every
' data row into rows of the DataItems and VarItems tables in ds. ImportExcelSpreadsheet fills grid
' rows from index 1 onward while row 0 keeps the mappings, which ReInitGrid and LoadCombos rebuild
' and FormatGrid fills from a saved spec written by btnSaveFormat_Click. ProcessImportedData
' checks the mappings through ValidateData, then calls AddDataItem once per part and AddVarItem
' once per variable, tying them together by a generated PartGUID. Saved formats come from
' Data.Entity_List_WizFormats, while quantity variable names and last-used folders are read from
' the current user's registry. InitialLoad has to run first, because it creates the tables, the
' helper objects and the grid that every other step uses.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports rc_wcf_RemoteCommAPI

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Data layer that supplies saved import formats, default part folders, change saving and
    ''' assembly GUID lookups. It has to be assigned before the form loads, because LoadFormatCombo
    ''' reads Entity_List_WizFormats during InitialLoad.
    ''' </summary>
    Public Data As rcNewDataLayer.clsInterface
    ''' <summary>
    ''' Output of the import: CreateTables defines its DataItems and VarItems tables and
    ''' ProcessImportedData fills them, one DataItems row per part and one VarItems row per part
    ''' variable.
    ''' </summary>
    Public ds As New System.Data.DataSet 'Our ADO.NET dataset object
    ''' <summary>
    ''' When non-empty, ValidateData accepts a mapping that has no Part Material column.
    ''' </summary>
    Public DefaultMaterial As String = ""
    Private SCN As clsSCNs
    ''' <summary>
    ''' Reads SCN macro files during the import to collect their tagged variables;
    ''' ProcessImportedData swaps in a new instance after each SCN part.
    ''' </summary>
    Private Macros As clsMacroFunctions
	''' <summary>
	''' Full path of the workbook on screen; ReInterpretData, the worksheet combo and the header-row
	''' box all reload from it, and ProcessImportedData takes the default job name from it.
	''' </summary>
	Private sExcelFileName As String
	Private nVariableNumber As Short
	Private nIgnoreNumber As Short
	''' <summary>
	''' Set by ValidateData when some column is mapped to Qty; ProcessImportedData reads it to
	''' choose between that column and a quantity of 1.
	''' </summary>
	Private bQtyColFound As Boolean
	Public DefaultExt As String
	Public DefaultPath As String

	''' <summary>
	''' Fallback workbook path, used by ApplyFormat when no file has been chosen yet and by the
	''' job-name step when sExcelFileName is Nothing.
	''' </summary>
	Public FileName As String

	Private Const IGNORE As Short = 1
	Private Const PART_NAME As Short = 2
	Private Const PART_MATERIAL As Short = 3
	Private Const QUANTITY As Short = 4
	Private Const XDIM As Short = 5
	Private Const YDIM As Short = 6
	Private Const ZDIM As Short = 7
	Private Const IGNORE_PANEL As Short = 8
	Private Const BACKSIDE As Short = 9
	Private Const DESCRIPTION As Short = 9
	Private Const LABEL_INFO_1 As Short = 10
	Private Const LABEL_INFO_2 As Short = 11
	Private Const LABEL_INFO_3 As Short = 12
	Private Const LABEL_INFO_4 As Short = 13
	Private Const ROTATE_PART As Short = 14
	Private Const KNOWLEDGEDRAW As Short = 15
	Private Const DOITFILE As Short = 16
	Private Const POSTPROCESSOR As Short = 17
	Private Const PRINTNESTS As Short = 18
	Private Const PRINTSINGLE As Short = 19
    Private Const JOB_NAME As Short = 20
    Private Const VARIABLE As Short = 21
    Private Const LABEL_INFO_5 As Short = 22
    Private Const LABEL_INFO_6 As Short = 23
    Private Const LABEL_INFO_7 As Short = 24
    Private Const LABEL_INFO_8 As Short = 25
    Private Const FILLERQTY As Short = 26
    Private Const ROTATE_ANGLE As Short = 27
    Private Const START_POINT_LONGEST_SIDE As Short = 28
    Private Const NEST_ROTATION As Short = 29
    Private Const MIRROR As Short = 30
    Private Const MIRROR_TYPE As Short = 31

    ''' <summary>
    ''' True while ImportExcelSpreadsheet fills the grid, so cboWorkSheets_SelectedIndexChanged does
    ''' not start a second load when the combo's text or items change during that load.
    ''' </summary>
    Private mbLoadingData As Boolean
    ''' <summary>
    ''' Each load opens a new connection here and, on its normal and its checked error exits,
    ''' closes, disposes and clears it before returning.
    ''' </summary>
    Private dbConnection As OleDbConnection

    ''' <summary>
    ''' Runs the same import as btnImport_Click, but without switching to the wait cursor.
    ''' </summary>
    Private Sub cmdImport_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ProcessImportedData()
    End Sub

	''' <summary>
	''' Rebuilding the grid discards every column mapping in row 0; the reload then passes an empty
	''' worksheet name, which selects the first worksheet and refills the worksheet list.
	''' </summary>
	Private Sub ReInterpretData()	
		ReInitGrid()
		ImportExcelSpreadsheet(sExcelFileName, "")		
	End Sub

    ''' <summary>
    ''' Quantity variable names from the registry; GetQTYVar checks the name part of each Variable
    ''' cell against them through CompareVars.
    ''' </summary>
    Dim sVarArray() As String

    Private Sub LoadVarArray()
        Dim sArray As String = ""
        ' The value is a comma-separated list of names. GetValue gives Nothing when the key itself
        ' is absent, which the next line turns into an empty string.
        sArray = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "ImportWizardQTYVARS", "")
        If sArray Is Nothing Then sArray = ""
        ' Split never gives an empty array: an empty string yields one empty element, so
        ' sVarArray.Length is at least 1 once this has run. Spaces around the commas stay inside
        ' the entries, and CompareVars compares entries as stored.
        sVarArray = sArray.Split(",")
    End Sub

    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        InitialLoad()
    End Sub

    ''' <summary>
    ''' The order matters: the tables must exist before any row is added, Macros must exist before
    ''' an SCN part is read, and ReInitGrid must build the mapping row before a file is loaded into
    ''' it. LoadFormatCombo runs last and depends on Data being set.
    ''' </summary>
    Friend Sub InitialLoad()
        LoadVarArray()
        CreateTables()
        SCN = New clsSCNs
        Macros = New clsMacroFunctions
        ReInitGrid()
        LoadFormatCombo()
        ' AutoSize lets the status panel and the data-file panel widen to fit whatever text the
        ' load and file selection put in them.
        StatusBar1.Items(0).AutoSize = True
        StatusBar1.Items(1).AutoSize = True
    End Sub

    ''' <summary>
    ''' Defines the two output tables. The column names here must match the keys AddDataItem and
    ''' AddVarItem write, because assigning a DataRow item by a name the table lacks throws.
    ''' </summary>
    Private Sub CreateTables()

        Dim DataItems As System.Data.DataTable 'Our DataTable object holds DataItems

        'Create a DataTable
        ds.Tables.Add("DataItems")
        DataItems = ds.Tables("DataItems")
        DataItems.Columns.Add("PartName", System.Type.GetType("System.String"))
        DataItems.Columns.Add("PartMaterial", System.Type.GetType("System.String"))
        DataItems.Columns.Add("XDim", System.Type.GetType("System.String"))
        DataItems.Columns.Add("YDim", System.Type.GetType("System.String"))
        DataItems.Columns.Add("ZDim", System.Type.GetType("System.String"))
        DataItems.Columns.Add("Qty", System.Type.GetType("System.String"))
        DataItems.Columns.Add("Description", System.Type.GetType("System.String"))
        DataItems.Columns.Add("IgnorePanel", System.Type.GetType("System.String"))
        DataItems.Columns.Add("Backside", System.Type.GetType("System.String"))
        DataItems.Columns.Add("LabelInfo1", System.Type.GetType("System.String"))
        DataItems.Columns.Add("LabelInfo2", System.Type.GetType("System.String"))
        DataItems.Columns.Add("LabelInfo3", System.Type.GetType("System.String"))
        DataItems.Columns.Add("LabelInfo4", System.Type.GetType("System.String"))
        DataItems.Columns.Add("LabelInfo5", System.Type.GetType("System.String"))
        DataItems.Columns.Add("LabelInfo6", System.Type.GetType("System.String"))
        DataItems.Columns.Add("LabelInfo7", System.Type.GetType("System.String"))
        DataItems.Columns.Add("LabelInfo8", System.Type.GetType("System.String"))
        DataItems.Columns.Add("CabvisOrCbware", System.Type.GetType("System.String"))
        DataItems.Columns.Add("ManualOrgin", System.Type.GetType("System.String"))
        DataItems.Columns.Add("Expansion7", System.Type.GetType("System.String"))
        DataItems.Columns.Add("Expansion8", System.Type.GetType("System.String"))
        DataItems.Columns.Add("Expansion9", System.Type.GetType("System.String"))
        DataItems.Columns.Add("Expansion10", System.Type.GetType("System.String"))
        DataItems.Columns.Add("NumberOfVars", System.Type.GetType("System.String"))
        DataItems.Columns.Add("PartType", System.Type.GetType("System.String"))
        DataItems.Columns.Add("IsAssembly", System.Type.GetType("System.String"))
        DataItems.Columns.Add("AssemblyGUID", System.Type.GetType("System.String"))
        DataItems.Columns.Add("DOITFilePrimary", System.Type.GetType("System.String"))
        DataItems.Columns.Add("DOITFileSecondary", System.Type.GetType("System.String"))
        DataItems.Columns.Add("KnowDrawPrim", System.Type.GetType("System.String"))
        DataItems.Columns.Add("KnowDrawSec", System.Type.GetType("System.String"))
        DataItems.Columns.Add("PostPrim", System.Type.GetType("System.String"))
        DataItems.Columns.Add("PostSec", System.Type.GetType("System.String"))
        DataItems.Columns.Add("RotatePart", System.Type.GetType("System.String"))
        ' RotateAngle, JobPrintNest and FillerQty are Int16 and JobPrintSingle, ShapeDone and
        ' StartPointLongestSide are Boolean; every other column is a string, so dimensions and
        ' quantities from the sheet are kept as text.
        DataItems.Columns.Add("RotateAngle", System.Type.GetType("System.Int16"))
        DataItems.Columns.Add("PassedPartName", System.Type.GetType("System.String"))
        DataItems.Columns.Add("PartNum", System.Type.GetType("System.String"))
        DataItems.Columns.Add("OrginX", System.Type.GetType("System.String"))
        DataItems.Columns.Add("OrginY", System.Type.GetType("System.String"))
        DataItems.Columns.Add("OrginZ", System.Type.GetType("System.String"))
        DataItems.Columns.Add("UseSecKnow", System.Type.GetType("System.String"))
        DataItems.Columns.Add("UseSecPost", System.Type.GetType("System.String"))
        DataItems.Columns.Add("UseSecDOIT", System.Type.GetType("System.String"))
        DataItems.Columns.Add("InheritJobKnw", System.Type.GetType("System.String"))
        DataItems.Columns.Add("StartPointLong", System.Type.GetType("System.String"))
        DataItems.Columns.Add("InheritLabelData", System.Type.GetType("System.String"))
        DataItems.Columns.Add("CNCFileNameComponent", System.Type.GetType("System.String"))
        DataItems.Columns.Add("InheritPrimDOIT", System.Type.GetType("System.String"))
        DataItems.Columns.Add("InheritPrimKnow", System.Type.GetType("System.String"))
        DataItems.Columns.Add("InheritPrimPost", System.Type.GetType("System.String"))
        DataItems.Columns.Add("JobDOITFile", System.Type.GetType("System.String"))
        DataItems.Columns.Add("JobKnowFile", System.Type.GetType("System.String"))
        DataItems.Columns.Add("JobPrintNest", System.Type.GetType("System.Int16"))
        DataItems.Columns.Add("JobPrintSingle", System.Type.GetType("System.Boolean"))
        DataItems.Columns.Add("JobPostProcessor", System.Type.GetType("System.String"))
        DataItems.Columns.Add("JobName", System.Type.GetType("System.String"))
        DataItems.Columns.Add("ShapeDone", System.Type.GetType("System.Boolean"))
        DataItems.Columns.Add("PartGUID", System.Type.GetType("System.String"))
        DataItems.Columns.Add("FillerQty", System.Type.GetType("System.Int16"))
        DataItems.Columns.Add("StartPointLongestSide", System.Type.GetType("System.Boolean"))
        DataItems.Columns.Add("NestRotation", System.Type.GetType("System.String"))
        DataItems.Columns.Add("Mirror", System.Type.GetType("System.String"))
        DataItems.Columns.Add("MirrorType", System.Type.GetType("System.String"))
        DataItems.Columns.Add("ClusterName", System.Type.GetType("System.String"))
        DataItems.Columns.Add("ClusterLocationPoint", System.Type.GetType("System.String"))
        DataItems.Columns.Add("ClusterNormalVector", System.Type.GetType("System.String"))
        DataItems.Columns.Add("ClusterRotation", System.Type.GetType("System.String"))
        DataItems.Columns.Add("ClusterExpansion1", System.Type.GetType("System.String"))
        DataItems.Columns.Add("ClusterExpansion2", System.Type.GetType("System.String"))

        Dim VarItems As System.Data.DataTable
        ' VarItems holds one row per part variable; its PartGUID equals the PartGUID of the owning
        ' DataItems row, which is the only link between a variable and its part.
        ds.Tables.Add("VarItems")
        VarItems = ds.Tables("VarItems")
        VarItems.Columns.Add("VarName", System.Type.GetType("System.String"))
        VarItems.Columns.Add("VarValue", System.Type.GetType("System.String"))
        VarItems.Columns.Add("PartGUID", System.Type.GetType("System.String"))
        VarItems.Columns.Add("VarGUID", System.Type.GetType("System.String"))

    End Sub

	''' <summary>
	''' Builds the mapping row: 300 columns named Field1 to Field300, each with a combo cell of 39
	''' choices. Because 300 - i + 1 counts up while i counts down, i = 300 names Field1 and i = 1
	''' names Field300. An empty row is added on the first pass only, the finished combo row is
	''' appended after the loop, and that empty row is then removed, so the combo row ends up as row
	''' 0 with no other rows.
	''' </summary>
	Private Sub LoadCombos()
		Dim newRow As New System.Windows.Forms.DataGridViewRow 'We'll need this variable to create a new row in the grid
		Dim varCellToAdd As System.Windows.Forms.DataGridViewComboBoxCell 'We'll need this variable for each cell we add
		Dim i As Short
		'Loop for each cell in the first row that we want to add
		For i = 300 To 1 Step -1
			' A new cell is made on every pass, since one DataGridViewCell object can sit in only
			' one row position.
			varCellToAdd = New System.Windows.Forms.DataGridViewComboBoxCell
			
			'2.  Create the columns we want in the DataGrid
			dg.Columns.Add("Field" & 300 - i + 1, "Field " & 300 - i + 1)
			
			'3.  Set all columns to NOT sortable
			dg.Columns(dg.Columns.Count - 1).SortMode = DataGridViewColumnSortMode.NotSortable
			
			'4.  Create the first row
			If i = 300 Then dg.Rows.Add()
			
			'5.  Set the cell's Combobox list item(s)
			'Note that I'm only setting an ITEMS list.  This list will be populated with
			'dropdown "choices."  If you add ONLY an ITEM list with no VALUES, then you need
			'to indicate 0 (first item of the list) as the default value to show.  Otherwise, the
			'cells will show as Blank - NOT a null reference.  That will cause an error when processing the grid data.
			varCellToAdd.Items.Add("Select Data Type") 'Index.  0
			' These item texts are the exact strings that ValidateData, FormatGrid,
			' ProcessImportedData and btnSaveFormat_Click compare against, and they are what saved
			' format specs store, so renaming one here breaks those matches and older saved
			' formats.
			varCellToAdd.Items.Add("Ignore") 'Index.  1
			varCellToAdd.Items.Add("Part Name") 'Index.  2
			varCellToAdd.Items.Add("Part Material") 'Index.  3
			varCellToAdd.Items.Add("Qty") 'Index.  4
			varCellToAdd.Items.Add("X Dim") 'Index.  5
			varCellToAdd.Items.Add("Y Dim") 'Index.  6
			varCellToAdd.Items.Add("Z Dim") 'Index.  7
			varCellToAdd.Items.Add("Ignore Panel") 'Index.  8
			varCellToAdd.Items.Add("Backside") 'Index.  9

            varCellToAdd.Items.Add("Description") 'Index.  10
            varCellToAdd.Items.Add("Label Info 1") 'Index.  11
            varCellToAdd.Items.Add("Label Info 2") 'Index.  12
            varCellToAdd.Items.Add("Label Info 3") 'Index.  13
            varCellToAdd.Items.Add("Label Info 4") 'Index.  14
            varCellToAdd.Items.Add("Label Info 5") 'Index.  15
            varCellToAdd.Items.Add("Label Info 6") 'Index.  16
            varCellToAdd.Items.Add("Label Info 7") 'Index.  17
            varCellToAdd.Items.Add("Label Info 8") 'Index.  18

            varCellToAdd.Items.Add("Rotate Part") 'Index.  19
            varCellToAdd.Items.Add("Rotate Angle") 'Index.  20

            varCellToAdd.Items.Add("Knowledge Drawing") 'Index.  21

            varCellToAdd.Items.Add("DOIT File") 'Index.  22
            varCellToAdd.Items.Add("Post Processor") 'Index.  23
            varCellToAdd.Items.Add("Print Nests") 'Index.  24
            varCellToAdd.Items.Add("Print Single Parts") 'Index.  25
            varCellToAdd.Items.Add("Job Name") 'Index.  26
            varCellToAdd.Items.Add("Filler Qty") 'Index.  27
            varCellToAdd.Items.Add("Start Point Longest Side") 'Index.  28
            varCellToAdd.Items.Add("Nest Rotation") 'Index.  29
            varCellToAdd.Items.Add("Mirror") 'Index.  30
            varCellToAdd.Items.Add("Mirror Type") 'Index.  31
            varCellToAdd.Items.Add("Cluster Name") 'Index.  32
            varCellToAdd.Items.Add("Cluster Location Point") 'Index.  33
            varCellToAdd.Items.Add("Cluster Normal Vector") 'Index.  34
            varCellToAdd.Items.Add("Cluster Rotation") 'Index.  35
            varCellToAdd.Items.Add("Cluster Expansion1") 'Index.  36
            varCellToAdd.Items.Add("Cluster Expansion2") 'Index.  37
			
			' A Variable column is not tied to one DataItems field; ProcessImportedData and
			' GetQTYVar read each of its cells as NAME=VALUE, and several columns may carry this
			' choice.
			varCellToAdd.Items.Add("Variable") 'Index.  38
			
			'6.  Set the combobox's default selection, identified by its Index value.
			varCellToAdd.Value = "Select Data Type" 'Index.  0
			
			'6.  Add the cell to the row.
			newRow.Cells.Add(varCellToAdd)
		Next i
		
		'7.  Add the populated row to the DataGrid
		dg.Rows.Add(newRow)
		
		
		'8.  Delete the first row in the grid since row 1 already exists in the 
		'    DefaultValues property.
		dg.Rows.RemoveAt(0)
		
	End Sub
	
	''' <summary>
	''' Loads one worksheet into the grid. The sheet is read twice: a first pass only counts records
	''' so the progress bar and the copy loop know the total, then a new connection runs the same
	''' query again for the copy. Row 0 is kept, so column mappings survive a reload through this
	''' method; ReInterpretData clears them by rebuilding the grid first.
	''' </summary>
	Public Sub ImportExcelSpreadsheet(ByVal ImportFile As String, ByVal Worksheet As String)
		
		Dim bValid As Boolean
        Dim lRecordsCount As Int32
        Dim i As New System.Data.DataTable ' get an array of all worksheets in the selected workbook

        Dim c As Short 'Counter variable for column iteration
        Dim j As Short 'Counter variable for row iteration
        Dim ws As String 'String to hold the worksheet name

        'Check if file name is blank
        If ImportFile Is Nothing Then Exit Sub

        ' Set before anything touches cboWorkSheets, so selection events raised by the code below
        ' are ignored.
        mbLoadingData = True

        'Create new database connection
        dbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data " & _
                                           "Source=" & ImportFile & ";Extended Properties=""Excel 8.0;HDR=No;;IMEX=1""")

        ' Open sits outside the Try, so an error opening the file is not handled here and goes to
        ' the caller.
        dbConnection.Open()

        'Make sure connection could be opened successfully and get list of worksheets

        Try
            ' The schema table has one row per worksheet or named range the provider exposes, with
            ' its name in TABLE_NAME.
            i = dbConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
            ' Without at least one table no worksheet name can be chosen, so the load stops with a
            ' message and releases the connection; the grid is left as it was.
            If IsDBNull(i) Or i.Rows.Count < 1 Then _
                Throw New Exception("Error: Could not determine the name of the first worksheet.")
        Catch ExcelError As Exception
            MessageBox.Show(ExcelError.Message, "Router-SELTEVIA Automation Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            dbConnection.Close()
            dbConnection.Dispose()
            dbConnection = Nothing
            Exit Sub
        End Try

        'If parameter Worksheet is blank, then we can assume that the first time the file is opened in the current session. 
        'In this case, get the first worksheet name in the workbook 
        If Worksheet = "" Then
            ' With no worksheet passed in, the first entry of the schema table is used and also
            ' shown in the combo.
            ws = i.Rows(0)("TABLE_NAME").ToString
            cboWorkSheets.Text = ws
            'Otherwise, ws is set to the worksheet name selected by the user via the worksheet application combo box. 
        Else
            ws = Worksheet
        End If

        'Find worksheet name if the worksheet has been renamed
        For j = 0 To i.Rows.Count - 1
            If i.Rows(j)("TABLE_NAME").ToString = ws Then
                bValid = True
                Exit For
            End If
        Next

        If Not bValid Then
            MsgBox("The Worksheet entered does not exist.  Please select one from the dropdown list.")
            mbLoadingData = False
            dbConnection.Close()
            dbConnection.Dispose()
            dbConnection = Nothing
            Exit Sub
        End If

        If Worksheet = "" Then 'only add to list if this is a new file opening
            cboWorkSheets.Items.Clear()
            ' The list is rebuilt only for a newly opened file and filled only when there are two
            ' or more tables; with a single sheet the combo keeps just the text set above.
            If i.Rows.Count > 1 Then
                For j = 0 To i.Rows.Count - 1
                    cboWorkSheets.Items.Add(i.Rows(j)("TABLE_NAME").ToString)
                Next
            End If
            cboWorkSheets.Enabled = True
        End If

        'Load the Sheets to the DataGrid
        Dim cmd As OleDbCommand = New OleDbCommand("SELECT * FROM " & "[" & ws & "]", dbConnection)

        Dim oleDatareader As OleDbDataReader

        oleDatareader = cmd.ExecuteReader()
        ' Counting pass: lRecordsCount ends as the number of rows the provider returns, header
        ' rows included.
        While oleDatareader.Read
            lRecordsCount = lRecordsCount + 1
        End While
        ' The reader is closed before its connection is closed and disposed below.
        oleDatareader.Close()

        'now reload the connection, go to the first record, take the first record, and get the qty of columns to create the datagridview.
        dbConnection.Close()
        dbConnection.Dispose()

        ' The reader above has been read to the end, so a second connection is opened and cmd is
        ' pointed at it to run the same SELECT again from the start.
        dbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data " & _
        "Source=" & ImportFile & ";Extended Properties=""Excel 8.0;HDR=No;;IMEX=1""")

        dbConnection.Open()
        i = dbConnection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, Nothing)
        cmd.Connection = dbConnection


        oleDatareader = cmd.ExecuteReader()

        Dim varDBFieldCount As Short
        ' varDBFieldCount is the number of sheet columns; only grid columns below this index
        ' receive data.
        varDBFieldCount = oleDatareader.VisibleFieldCount
        'This call now renamed to .VisibleFieldCount because of an inherent bug RE: FOX data providers.

        Dim d As Short

        'Make sure a datagridview exists (no columns)
        If dg.Columns.Count = 0 Then
            CreateTables()
            LoadCombos()
        End If

        'Make sure a Data object exists
        If ds.Tables("DataItems") Is Nothing Then
            CreateTables()
        End If

        'Hide the fields that hold no data
        For d = 299 To varDBFieldCount Step -1
            dg.Columns(d).Visible = False
        Next

        Dim cntr As Int16
        cntr = 1
        ProgressBar1.Minimum = 0
        ' The bar is first advanced once per skipped header row, then reset and advanced once per
        ' copied data row.
        ProgressBar1.Maximum = lRecordsCount + 1
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True
        Dim nRowCount As New Integer
        nRowCount = 1
        StatusBar1.Items(0).Text = "Status: Populating Grid with Data. Please wait."
        Dim a As Short
        ' Skips the first txtHeaderRows records; the text converts implicitly and the Validated
        ' handler keeps it a non-negative number. If it exceeds the record count the extra Read
        ' calls just return False and the copy loop below runs zero times.
        For a = 0 To txtHeaderRows.Text - 1 'read the top rows in the spreadsheet and ignore them
            ProgressBar1.Value = ProgressBar1.Value + 1
            oleDatareader.Read()
        Next
        'remove the rows currently in the DataGridView object.
        For j = dg.Rows.Count - 1 To 1 Step -1
            dg.Rows.RemoveAt(j)
        Next
        ProgressBar1.Value = 0
        ' Copies the remaining records; with 10 records and 2 header rows, j runs 0 to 7 and fills
        ' grid rows 1 to 8. j and c are Short, which limits a load to 32767 data rows and columns.
        For j = 0 To lRecordsCount - txtHeaderRows.Text - 1
            oleDatareader.Read() '
            'ADO starts reading at 0, but the datagrid control starts reading with the column headings row in the beginning.
            'Thus, they get out of sync and we have to do a few row record synchronizations before we start reading subsequent records.
            dg.Rows.Add()
            ProgressBar1.Value = ProgressBar1.Value + 1
            For c = 0 To varDBFieldCount - 1
                ' nRowCount starts at 1 because grid row 0 is the mapping row; each sheet value
                ' goes into the grid column with the same index.
                dg.Item(c, nRowCount).Value = oleDatareader.Item(c)
                ' Makes the columns that receive data visible again, undoing hides left by an
                ' earlier narrower sheet; the fixed width of 100 is applied to them on every row.
                dg.Columns(c).Visible = True
                dg.Columns(c).Width = 100
            Next c
            nRowCount = nRowCount + 1
        Next j
        StatusBar1.Items(0).Text = "Status: Idle"
        ProgressBar1.Visible = False

        ' Normal completion clears the loading flag so user selections in the worksheet combo
        ' reload again.
        mbLoadingData = False
        oleDatareader.Close()
        dbConnection.Close()
        dbConnection.Dispose()
        dbConnection = Nothing

	End Sub
	
	''' <summary>
	''' Returns psPath up to and including its last backslash: for C:\jobs\a.xls the last backslash
	''' is at position 8 of 13, so the 5-character tail is dropped and C:\jobs\ is returned. With no
	''' backslash the loop never matches and the function returns Nothing.
	''' </summary>
	Function GetPath(ByVal psPath As String) As String
		Dim lTailLen As Short
		Dim lChar As Short
		
		For lChar = Len(psPath) To 1 Step -1
			If Mid(psPath, lChar, 1) = "\" Then
				lTailLen = Len(psPath) - lChar
				GetPath = Mid(psPath, 1, Len(psPath) - lTailLen)
				lChar = 0
				Exit For
			End If
		Next lChar
	End Function
	
	''' <summary>
	''' Scans the mapping row for the three required fields and records in bQtyColFound whether Qty
	''' was found. A non-empty DefaultMaterial counts as a material mapping: since that test sits in
	''' the ElseIf, any column not mapped to Part Material sets bPartMaterial when a default exists.
	''' </summary>
	Private Function ValidateData() As Boolean
		Dim bValid As Boolean
		Dim nColCount As Short
		Dim bPartName As Boolean
		Dim bPartMaterial As Boolean
		Dim bQty As Boolean
		
		nColCount = dg.ColumnCount
		bPartName = False
        bPartMaterial = False
        bQty = False
        bQtyColFound = False

        ' nColCount is reused as the loop variable, counting from the column count down to 1 and
        ' reading column index nColCount - 1.
        For nColCount = nColCount To 1 Step -1

            If dg.Item(nColCount - 1, 0).Value = "Part Name" Then
                bPartName = True
            End If

            If dg.Item(nColCount - 1, 0).Value = "Part Material" Then
                bPartMaterial = True
            ElseIf DefaultMaterial.Length > 0 Then
                bPartMaterial = True
            End If

			If dg.Item(nColCount - 1, 0).Value = "Qty" Then
				bQty = True
                bQtyColFound = True
            End If
		Next nColCount
		
		' All three are needed; ProcessImportedData stops with a message and leaves the form open
		' when this returns False.
		If bPartName = True And bPartMaterial = True And bQty = True Then
			bValid = True
		Else
			bValid = False
		End If
		
		ValidateData = bValid
	End Function
	
	
	''' <summary>
	''' nVariableNumber and nIgnoreNumber are reset to their starting values, then clearing the
	''' columns drops every mapping, so LoadCombos rebuilds row 0 with Select Data Type in all 300
	''' columns and no data rows.
	''' </summary>
	Private Sub ReInitGrid()
        nVariableNumber = 21
        nIgnoreNumber = -1
		dg.Rows.Clear()
		dg.Columns.Clear()
		LoadCombos()
	End Sub
	
	''' <summary>
	''' Returns the text before the first equals sign of a trimmed NAME=VALUE cell, so Width=600
	''' gives Width. An empty cell or the literal VARIABLE returns Nothing. With no equals sign
	''' lChar stays 0, Mid gets a length of -1 and throws, and the Catch returns an empty string
	''' instead.
	''' </summary>
	Private Function GetVarNameFromGrid(ByVal psString) As String
		Dim lLoop As Short
		Dim lChar As Short
		
		psString = psString.trim
		
		If Len(psString) = 0 Then Exit Function
		If psString = "VARIABLE" Then Exit Function
		
		For lLoop = 1 To Len(psString)
			If Mid(psString, lLoop, 1) = "=" Then
				lChar = lLoop
				Exit For
			End If
		Next lLoop
		
		Try
			GetVarNameFromGrid = Mid(psString, 1, lChar - 1)
		Catch ex As Exception
			GetVarNameFromGrid = ""
		End Try
		
	End Function
	
	''' <summary>
	''' Returns the text after the first equals sign, so Width=600 gives 600 and Width= gives an
	''' empty string. With no equals sign lChar stays 0 and the whole trimmed cell comes back. An
	''' empty cell or the literal VARIABLE returns Nothing.
	''' </summary>
	Private Function GetVarValueFromGrid(ByVal psString) As String
		Dim lLoop As Short
		Dim lChar As Short
		
        psString = psString.trim

		If psString = "VARIABLE" Then Exit Function
		If Len(psString) = 0 Then Exit Function
		
		For lLoop = 1 To Len(psString)
			If Mid(psString, lLoop, 1) = "=" Then
				lChar = lLoop
				Exit For
			End If
		Next lLoop
		
		' A length running past the end of the string makes Mid return the rest of the string, so
		' the full length works as an until-the-end marker.
		GetVarValueFromGrid = Mid(psString, lChar + 1, Len(psString))
	End Function
	
	''' <summary>
	''' Adds every saved format name without clearing the list, so calling it again would list each
	''' name twice. Any failure, including Data being Nothing, is shown in a message box and leaves
	''' the names added so far.
	''' </summary>
	Private Sub LoadFormatCombo()
		
		Try
			For Each WizFormat As rcNewDataLayer.WizFormat In Data.Entity_List_WizFormats
                cboSavedFormat.Items.Add(WizFormat.FormatName)
			Next WizFormat
        Catch ex As Exception
            MsgBox("Error occurred in " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ". Error message is: " & ex.Message)
        End Try
	End Sub
	
	''' <summary>
	''' Parses a spec of the form headerRows,value,value,...: as btnSaveFormat_Click writes it.
	''' Characters gather in strValue until a comma or colon. The first comma yields the header
	''' count: the box is updated if it differs and ReInterpretData reloads the file, resetting the
	''' mapping row. Each later comma writes the gathered text into row 0 of the next column, and
	''' the colon writes the last value and ends. For 1,Part Name,Qty: the header count is 1, column
	''' 0 gets Part Name and column 1 gets Qty.
	''' </summary>
	Private Sub FormatGrid(ByVal psFormat As String)
        Dim bDone As Boolean
        Dim lLoop As Short
		Dim strValue As String
        Dim bHeaderCheck As Boolean
        Dim nIndex As Short
        Dim nColCnt As Short

        lLoop = 1
        bDone = False
		nIndex = 1
        nColCnt = 0

        ' The loop ends only on reaching a colon, so every spec must end with one, as
        ' btnSaveFormat_Click always appends it.
        Do Until bDone
            Select Case Mid(psFormat, lLoop, 1)
                Case ","
                    If bHeaderCheck = 0 Then
                        bHeaderCheck = True
                        ' CType throws on a non-numeric header count; ApplyFormat, which calls
                        ' this, catches that and shows its error message.
                        If CType(strValue, Integer) <> txtHeaderRows.Text Then
                            txtHeaderRows.Text = CType(strValue, Integer) '
                        End If
                        ReInterpretData()
                    Else
                        ' Values ending at a comma are written as stored, without the name check
                        ' that the final value gets at the colon.
                        dg.Item(nColCnt, 0).Value = strValue
                        ProcessColumnFormat(CShort(nColCnt + 1), strValue)
                        nColCnt = nColCnt + 1
                    End If
                    strValue = ""
                    nIndex = lLoop + 1
                    ' After each comma the consumed part is cut off and lLoop set to 0; the
                    ' increment at the end of the pass makes the next pass start at character 1 of
                    ' the remaining text.
                    psFormat = Mid(psFormat, nIndex)
                    lLoop = 0
                Case ":"
                    ' Only names from the combo list are written for the final value; any other
                    ' text resets that column to Select Data Type.
                    Select Case strValue
                        Case "Ignore"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Part Name"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Part Material"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Qty"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "X Dim"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Y Dim"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Z Dim"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Ignore Panel"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Backside"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Description"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Label Info 1"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Label Info 2"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Label Info 3"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Label Info 4"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Rotate Part"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Knowledge Drawing"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "DOIT File"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Post Processor"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Print Nests"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Print Single Parts"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Job Name"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Variable"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Label Info 5"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Label Info 6"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Label Info 7"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Label Info 8"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Filler Qty"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Rotate Angle"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Start Point Longest Side"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Nest Rotation"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Mirror"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Mirror Type"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Cluster Name"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Cluster Location Point"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Cluster Normal Vector"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Cluster Rotation"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Cluster Expansion1"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case "Cluster Expansion2"
                            dg.Item(nColCnt, 0).Value = strValue
                        Case Else
                            dg.Item(nColCnt, 0).Value = "Select Data Type"
                    End Select
                    ProcessColumnFormat(CShort(nColCnt + 1), strValue)
                    nColCnt = nColCnt + 1
					nColCnt = nColCnt + 1
                    bDone = True
                Case Else
                    strValue = strValue & Mid(psFormat, lLoop, 1)
            End Select
            lLoop = lLoop + 1
		Loop 
	End Sub
	
	Private Sub ProcessColumnFormat(ByVal nCombo As Short, ByVal sValue As String)
		
		Select Case sValue
			Case "Ignore"
			Case "Part Name"
			Case "Part Material"
			Case "Qty"
			Case "X Dim"
			Case "Y Dim"
			Case "Z Dim"
			Case "Ignore Panel"
			Case "Backside"
			Case "Description"
            Case "Label Info 1"
            Case "Label Info 2"
            Case "Label Info 3"
            Case "Label Info 4"
            Case "Rotate Part"
            Case "Knowledge Drawing"
            Case "DOIT File"
            Case "Post Processor"
            Case "Print Nests"
            Case "Print Single Parts"
            Case "Job Name"
            Case "Variable"
            Case "Label Info 5"
            Case "Label Info 6"
            Case "Label Info 7"
            Case "Label Info 8"
            Case "Filler Qty"
            Case "Rotate Angle"
            Case "Start Point Longest Side"
            Case "Nest Rotation"
            Case "Mirror"
            Case "Mirror Type"
            Case "Cluster Name"
            Case "Cluster Location Point"
            Case "Cluster Normal Vector"
            Case "Cluster Rotation"
            Case "Cluster Expansion1"
            Case "Cluster Expansion2"
		End Select
	End Sub
	
	''' <summary>
	''' Non-numeric or negative counts become 0 before the reload. This calls ImportExcelSpreadsheet
	''' directly rather than ReInterpretData, so the chosen worksheet and the column mappings are
	''' kept.
	''' </summary>
	Private Sub txtHeaderRows_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtHeaderRows.Validated
        If Not IsNumeric(txtHeaderRows.Text) Then txtHeaderRows.Text = 0
        If CDbl(txtHeaderRows.Text) < 0 Then txtHeaderRows.Text = 0
        ImportExcelSpreadsheet(sExcelFileName, cboWorkSheets.Text)
	End Sub
	
	''' <summary>
	''' With a workbook already loaded, the grid is rebuilt and reloaded first so the format lands
	''' on a clean mapping row. Otherwise only sExcelFileName is taken from FileName; the file is
	''' then loaded inside FormatGrid, whose header step calls ReInterpretData. Only the first
	''' format with a matching name is applied, and an unknown name changes nothing.
	''' </summary>
	Public Sub ApplyFormat(ByVal pstrFormatName As String)

		Try
			If sExcelFileName IsNot Nothing Then
				ReInterpretData()
			Else
				sExcelFileName = FileName
			End If

			For Each WizFormat As rcNewDataLayer.WizFormat In Data.Entity_List_WizFormats
				If WizFormat.FormatName = pstrFormatName Then
					FormatGrid(WizFormat.FormatSpec)
					Exit For
				End If
			Next WizFormat
		Catch ex As Exception
			MsgBox("Error occurred in " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ". Error message is: " & ex.Message)
		End Try
    End Sub

    Private Sub btnDeleteFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteFormat.Click
        Try
            ' The format is looked up by the combo's text; if none has that name, nothing is
            ' removed and no message appears.
            Dim WizFormatToDelete As rcNewDataLayer.WizFormat = Data.Entity_List_WizFormats.Retrieve(cboSavedFormat.Text)
            Dim x As Integer
            If WizFormatToDelete IsNot Nothing Then
                Data.Entity_List_WizFormats.Remove(WizFormatToDelete, True)

                For x = cboSavedFormat.Items.Count - 1 To 0 Step -1
                    ' Only the first matching combo entry is removed, after which the text is
                    ' cleared and the loop ends.
                    If cboSavedFormat.Items(x) = cboSavedFormat.Text Then
                        cboSavedFormat.Items.RemoveAt(x)
                        cboSavedFormat.Text = ""
                        MsgBox("This saved format has been deleted.", MsgBoxStyle.Information, "Format Deleted")
                        Exit For
                    End If
                Next x
            End If
        Catch ex As Exception
            MsgBox("Error occurred in " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ". Error message is: " & ex.Message)
        End Try
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ReInterpretData()
    End Sub

    ''' <summary>
    ''' Builds the spec FormatGrid parses: the header count, then a comma and the trimmed row-0
    ''' value of each visible column in order, then a colon. With 1 header row and visible columns
    ''' mapped Part Name, Qty and Part Material it gives 1,Part Name,Qty,Part Material:. Hidden
    ''' columns are skipped; since ImportExcelSpreadsheet hides only columns past the sheet's width,
    ''' positions in the spec match column indices when FormatGrid applies them.
    ''' </summary>
    Private Sub btnSaveFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveFormat.Click
        Dim sSavedFormat As String = ""
        Dim columnCount As Integer
        Dim counter As Integer
        Dim formatName As String
        Dim newRow As rcNewDataLayer.WizFormat

        ' The form leaves TopMost while the InputBox is open so the box is not hidden behind it,
        ' and is set back right after.
        TopMost = False 'make sure input box is visible
        sSavedFormat = txtHeaderRows.Text
        columnCount = dg.ColumnCount
        For counter = 0 To columnCount - 1
            If dg.Columns(counter).Visible = True Then
                sSavedFormat = sSavedFormat & ","
                sSavedFormat = sSavedFormat & LTrim(RTrim(dg.Item(counter, 0).Value))
            End If
        Next counter
        sSavedFormat = sSavedFormat & ":"


        formatName = InputBox("Please enter a name for this format.", "Saved Format Name")
        TopMost = True

        ' InputBox returns an empty string on Cancel, so nothing is saved then.
        If Len(formatName) > 0 Then
            Dim dupCheck As rcNewDataLayer.WizFormat
            ' Duplicates are found by the trimmed name, while a new format is stored under the
            ' name as typed.
            dupCheck = Data.Entity_List_WizFormats.Retrieve(formatName.Trim)
            If dupCheck Is Nothing Then
                newRow = New rcNewDataLayer.WizFormat()
                newRow.FormatName = formatName
                newRow.FormatSpec = sSavedFormat
                newRow.MaterialFormat = False
                Data.Entity_List_WizFormats.Add(newRow, True)
                ' The combo gains an entry only for a new name; an overwritten format keeps its
                ' existing entry.
                cboSavedFormat.Items.Add(formatName)
            Else
                If MessageBox.Show("Name already exists.  Do you want to overwrite the existing format?" & vbNewLine & vbNewLine & "Click Yes to overwrite the existing format." & vbNewLine & vbNewLine & "Click No to enter another name.", "Name Exists", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    dupCheck.FormatName = formatName
                    dupCheck.FormatSpec = sSavedFormat
                    ' Overwrites are saved through SaveChanges with the form's Name. Choosing No
                    ' saves nothing and simply returns, so the user has to press Save again to
                    ' enter another name.
                    Data.SaveChanges(Name)
                End If
            End If
        End If

    End Sub

	''' <summary>
	''' Same flow as btnSelectFile_Click, but it remembers its folder under the separate
	''' PathsLastSelectedCommaPath value and sets no wait cursor.
	''' </summary>
	Private Sub tsbSelectFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		Dim varDefaultPath As Object = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "PathsLastSelectedCommaPath", "")
		' Len of a missing value is 0, so the application folder is used until a folder has been
		' stored.
		If Len(varDefaultPath) > 0 Then OpenFileDialog1.InitialDirectory = varDefaultPath Else OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath

		OpenFileDialog1.FileName = ""
		OpenFileDialog1.Filter = "Excel Files (*.xls)|*.xls|All Files (*.*)|*.*"
		
		If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
			sExcelFileName = OpenFileDialog1.FileName
            ' Only the folder part is stored, through GetPath, so the next dialog opens in that
            ' folder.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "PathsLastSelectedCommaPath", GetPath(OpenFileDialog1.FileName))
			ImportExcelSpreadsheet(OpenFileDialog1.FileName, "")

			StatusBar1.Items(1).Text = "Data File: " & OpenFileDialog1.FileName
            cboWorkSheets.Enabled = True
			txtHeaderRows.Enabled = True
			cboSavedFormat.Enabled = True
			btnDeleteFormat.Enabled = True
			btnRefresh.Enabled = True
			btnImport.Enabled = True
            btnSaveFormat.Enabled = True
		End If
		
	End Sub
	
	Private Sub tsbImport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		ProcessImportedData()
	End Sub
	
	Private Sub dg_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dg.CellBeginEdit
		' Only row 0, the mapping row, can be edited; edits to imported data cells are cancelled
		' so the grid keeps what the sheet holds.
		If e.RowIndex <> 0 Then
			e.Cancel = True
		End If
	End Sub
	
	Private Sub cboSavedFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSavedFormat.SelectedIndexChanged
		Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		ApplyFormat(cboSavedFormat.Text)
		Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub

    ''' <summary>
    ''' Opening a file loads its first worksheet and enables the controls that need a loaded
    ''' workbook; a cancelled dialog changes nothing.
    ''' </summary>
    Private Sub btnSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectFile.Click
        Dim varDefaultPath As Object = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "PathsLastSelectedExcelPath", "")
        If Len(varDefaultPath) > 0 Then OpenFileDialog1.InitialDirectory = varDefaultPath Else OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath

        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Excel Files (*.xls)|*.xls|All Files (*.*)|*.*"

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            sExcelFileName = OpenFileDialog1.FileName
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "PathsLastSelectedExcelPath", GetPath(OpenFileDialog1.FileName))
            ImportExcelSpreadsheet(OpenFileDialog1.FileName, "")
            StatusBar1.Items(1).Text = "Data File: " & OpenFileDialog1.FileName
            cboWorkSheets.Enabled = True
            txtHeaderRows.Enabled = True
            cboSavedFormat.Enabled = True
            btnSaveFormat.Enabled = True
            btnDeleteFormat.Enabled = True
            btnRefresh.Enabled = True
            btnImport.Enabled = True
        End If
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ProcessImportedData()
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Turns each grid data row into a DataItems row and its variables into VarItems rows, then
    ''' removes parts listed in MissingFiles and closes the form. A failed ValidateData exits early
    ''' and leaves the form open; after a finished run or after an exception reported by the outer
    ''' handler, the form closes.
    ''' </summary>
    Sub ProcessImportedData()
        Try
            'Import the grid content into the database
            Dim iColumnCount As Integer
            iColumnCount = dg.Columns.Count - 1

            '1.  Instantiate all the expected fields that could be imported with appropriate indices that have not yet been mapped.
            Dim nPartName As Integer = dg.Columns.Count - 1
            Dim nPartMaterial As Integer = dg.Columns.Count - 1
            Dim nQty As Integer = dg.Columns.Count - 1
            Dim nXDim As Integer = dg.Columns.Count - 1
            Dim nYDim As Integer = dg.Columns.Count - 1
            Dim nZDim As Integer = dg.Columns.Count - 1
            Dim nIgnorePanel As Integer = dg.Columns.Count - 1
            Dim nBackside As Integer = dg.Columns.Count - 1
            Dim nDescription As Integer = dg.Columns.Count - 1
            Dim nLabelInfo1 As Integer = dg.Columns.Count - 1
            Dim nLabelInfo2 As Integer = dg.Columns.Count - 1
            Dim nLabelInfo3 As Integer = dg.Columns.Count - 1
            Dim nLabelInfo4 As Integer = dg.Columns.Count - 1
            Dim nRotatePart As Integer = dg.Columns.Count - 1
            Dim nKnowledgeDraw As Integer = dg.Columns.Count - 1
            Dim nDOITFile As Integer = dg.Columns.Count - 1
            Dim nPostProcessor As Integer = dg.Columns.Count - 1
            Dim nPrintNests As Integer = dg.Columns.Count - 1
            Dim nPrintSingle As Integer = dg.Columns.Count - 1
            Dim nJobName As Integer = dg.Columns.Count - 1
            Dim nLabelInfo5 As Integer = dg.Columns.Count - 1
            Dim nLabelInfo6 As Integer = dg.Columns.Count - 1
            Dim nLabelInfo7 As Integer = dg.Columns.Count - 1
            Dim nLabelInfo8 As Integer = dg.Columns.Count - 1
            Dim nFillerQty As Integer = dg.Columns.Count - 1
            Dim nRotateAngle As Integer = dg.Columns.Count - 1
            Dim nStartPointLongestSide As Integer = dg.Columns.Count - 1
            Dim nNestRotation As Integer = dg.Columns.Count - 1
            Dim nMirror As Integer = dg.Columns.Count - 1
            Dim nMirrorType As Integer = dg.Columns.Count - 1
            Dim nClusterName As Integer = dg.Columns.Count - 1
            Dim nClusterLocationPoint As Integer = dg.Columns.Count - 1
            Dim nClusterNormalVector As Integer = dg.Columns.Count - 1
            Dim nClusterRotation As Integer = dg.Columns.Count - 1
            Dim nClusterExpansion1 As Integer = dg.Columns.Count - 1
            Dim nClusterExpansion2 As Integer = dg.Columns.Count - 1


            ' Default for rows whose Rotate Angle cell is Nothing or DBNull; it is overwritten for
            ' each row.
            Dim lRotateAngle As Integer = 90

            If Not ValidateData() Then
                MsgBox("Part Name, Part Material and Quantity are required import fields.  Please ensure that you have defined all three in your import structure.", MsgBoxStyle.Critical, "Missing Required Fields")
                Exit Sub
            End If

            iColumnCount = dg.Columns.Count

            Dim j As Short
            ' j is one past the grid row being read: starting at 2 and running while j <=
            ' dg.RowCount reads rows 1 to RowCount - 1 and skips the mapping row. With 9 grid
            ' rows, rows 1 to 8 are imported.
            j = 2

            Dim nCounter As Short

            Dim sTempDataType As String
            Dim sTempName As String
            Dim sTempMaterial As String
            Dim sTempQty As String
            Dim sTempXDim As String
            Dim sTempYDim As String
            Dim sTempZDim As String
            Dim sTempIgnorePanel As String
            Dim sTempBackside As String
            Dim sTempDescription As String
            Dim sTempLabelInfo1 As String
            Dim sTempLabelInfo2 As String
            Dim sTempLabelInfo3 As String
            Dim sTempLabelInfo4 As String
            Dim sTempRotatePart As String
            Dim sTempKnowledgeDrw As String
            Dim sTempDOITFile As String
            Dim sTempPostProcessor As String
            Dim sTempPrintNests As String
            Dim sTempPrintSingle As String
            Dim sTempJobName As String
            Dim sTempVarName As String
            Dim sTempVarQty As String
            Dim sTempLabelInfo5 As String
            Dim sTempLabelInfo6 As String
            Dim sTempLabelInfo7 As String
            Dim sTempLabelInfo8 As String

            Dim sTempFillerQty As Integer
            Dim sTempStartPointLong As Boolean
            Dim sTempNestRotation As String
            Dim strTempMirror As String
            Dim strTempMirrorType As String
            Dim sTempClusterName As String
            Dim sTempClusterLocPoint As String
            Dim sTempClusterNormVector As String
            Dim sTempClusterRotation As String


            ProgressBar1.Visible = True
            ' Maximum is the grid row count plus one; the loop adds one per processed row.
            ProgressBar1.Maximum = dg.RowCount + 1
            ProgressBar1.Value = 0

            'reset the array of missing files before running the import job processing.
            ReDim MissingFiles(dg.RowCount)
            intArrayIndex = 0
            Dim counter As Integer


            ' Maps each field to the column whose row-0 text names it. If two columns carry the
            ' same name, the rightmost wins, since the scan goes left to right and overwrites.
            ' Ignore and Variable columns set no index here.
            For counter = 0 To dg.ColumnCount - 1
                If dg.Item(counter, 0).Value = "Ignore" Then
                ElseIf dg.Item(counter, 0).Value = "Part Name" Then
                    nPartName = counter
                ElseIf dg.Item(counter, 0).Value = "Part Material" Then
                    nPartMaterial = counter
                ElseIf dg.Item(counter, 0).Value = "Qty" Then
                    nQty = counter
                ElseIf dg.Item(counter, 0).Value = "X Dim" Then
                    nXDim = counter
                ElseIf dg.Item(counter, 0).Value = "Y Dim" Then
                    nYDim = counter
                ElseIf dg.Item(counter, 0).Value = "Z Dim" Then
                    nZDim = counter
                ElseIf dg.Item(counter, 0).Value = "Ignore Panel" Then
                    nIgnorePanel = counter
                ElseIf dg.Item(counter, 0).Value = "Backside" Then
                    nBackside = counter
                ElseIf dg.Item(counter, 0).Value = "Description" Then
                    nDescription = counter
                ElseIf dg.Item(counter, 0).Value = "Label Info 1" Then
                    nLabelInfo1 = counter
                ElseIf dg.Item(counter, 0).Value = "Label Info 2" Then
                    nLabelInfo2 = counter
                ElseIf dg.Item(counter, 0).Value = "Label Info 3" Then
                    nLabelInfo3 = counter
                ElseIf dg.Item(counter, 0).Value = "Label Info 4" Then
                    nLabelInfo4 = counter
                ElseIf dg.Item(counter, 0).Value = "Rotate Part" Then
                    nRotatePart = counter
                ElseIf dg.Item(counter, 0).Value = "Knowledge Drawing" Then
                    nKnowledgeDraw = counter
                ElseIf dg.Item(counter, 0).Value = "DOIT File" Then
                    nDOITFile = counter
                ElseIf dg.Item(counter, 0).Value = "Post Processor" Then
                    nPostProcessor = counter
                ElseIf dg.Item(counter, 0).Value = "Print Nests" Then
                    nPrintNests = counter
                ElseIf dg.Item(counter, 0).Value = "Print Single Parts" Then
                    nPrintSingle = counter
                ElseIf dg.Item(counter, 0).Value = "Job Name" Then
                    nJobName = counter
                ElseIf dg.Item(counter, 0).Value = "Variable" Then
                ElseIf dg.Item(counter, 0).Value = "Label Info 5" Then
                    nLabelInfo5 = counter
                ElseIf dg.Item(counter, 0).Value = "Label Info 6" Then
                    nLabelInfo6 = counter
                ElseIf dg.Item(counter, 0).Value = "Label Info 7" Then
                    nLabelInfo7 = counter
                ElseIf dg.Item(counter, 0).Value = "Label Info 8" Then
                    nLabelInfo8 = counter
                ElseIf dg.Item(counter, 0).Value = "Filler Qty" Then
                    nFillerQty = counter
                ElseIf dg.Item(counter, 0).Value = "Rotate Angle" Then
                    nRotateAngle = counter
                ElseIf dg.Item(counter, 0).Value = "Start Point Longest Side" Then
                    nStartPointLongestSide = counter
                ElseIf dg.Item(counter, 0).Value = "Nest Rotation" Then
                    nNestRotation = counter
                ElseIf dg.Item(counter, 0).Value = "Mirror" Then
                    nMirror = counter
                ElseIf dg.Item(counter, 0).Value = "Mirror Type" Then
                    nMirrorType = counter
                ElseIf dg.Item(counter, 0).Value = "Cluster Name" Then
                    nClusterName = counter
                ElseIf dg.Item(counter, 0).Value = "Cluster Location Point" Then
                    nClusterLocationPoint = counter
                ElseIf dg.Item(counter, 0).Value = "Cluster Normal Vector" Then
                    nClusterNormalVector = counter
                ElseIf dg.Item(counter, 0).Value = "Cluster Rotation" Then
                    nClusterRotation = counter
                ElseIf dg.Item(counter, 0).Value = "Cluster Expansion1" Then
                    nClusterExpansion1 = counter
                ElseIf dg.Item(counter, 0).Value = "Cluster Expansion2" Then
                    nClusterExpansion2 = counter
                End If
            Next counter


            'Create a DataTable
            Dim dtVarItems As New System.Data.DataTable("VarItems")
            With dtVarItems
                .Clear()
                .Columns.Add("VarName", System.Type.GetType("System.String"))
                .Columns.Add("VarValue", System.Type.GetType("System.String"))
                .Columns.Add("PartGUID", System.Type.GetType("System.String"))
                .Columns.Add("VarGUID", System.Type.GetType("System.String"))

            End With

            'Loop through the grid and save each item
            While j <= dg.RowCount

                'Load labels
                Try
                    sTempName = objCommonSettings.CheckNull(dg.Item(nPartName, j - 1).Value, clsGlobalEnums.nVarType.String)
                Catch ex As Exception
                    sTempName = objCommonSettings.CheckNull(dg.Item(nPartName, j - 1).Value, clsGlobalEnums.nVarType.String)
                End Try

                ' Len returns a number used here as a Boolean: a non-empty name is True, so a row
                ' with an empty part name skips all field reading and adds no part.
                If Len(sTempName) Then
                    sTempJobName = objCommonSettings.CheckNull(dg.Item(nJobName, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempMaterial = objCommonSettings.CheckNull(dg.Item(nPartMaterial, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempXDim = objCommonSettings.CheckNull(dg.Item(nXDim, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempYDim = objCommonSettings.CheckNull(dg.Item(nYDim, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempZDim = objCommonSettings.CheckNull(dg.Item(nZDim, j - 1).Value, clsGlobalEnums.nVarType.String)
                    ' Quantity precedence: a quantity variable found by GetQTYVar wins (-99 means
                    ' none), then the mapped Qty column, then 1 when no Qty column was mapped.
                    If sVarArray.Length > 0 Then
                        Dim nVarQty As Integer = GetQTYVar(j - 1)
                        If nVarQty = -99 Then
                            If Not bQtyColFound Then
                                ' sTempQty is a String, so the 1 or the Integer nVarQty is stored
                                ' as text under Option Strict Off.
                                sTempQty = 1
                            Else
                                sTempQty = objCommonSettings.CheckNull(dg.Item(nQty, j - 1).Value, clsGlobalEnums.nVarType.String)
                            End If
                        Else
                            sTempQty = nVarQty
                        End If
                    Else 'no vars are set up for qty multiplication
                        If Not bQtyColFound Then
                            sTempQty = 1
                        Else
                            sTempQty = objCommonSettings.CheckNull(dg.Item(nQty, j - 1).Value, clsGlobalEnums.nVarType.String)
                        End If
                    End If
                    sTempDescription = objCommonSettings.CheckNull(dg.Item(nDescription, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempIgnorePanel = objCommonSettings.CheckNull(dg.Item(nIgnorePanel, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempBackside = objCommonSettings.CheckNull(dg.Item(nBackside, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempLabelInfo1 = objCommonSettings.CheckNull(dg.Item(nLabelInfo1, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempLabelInfo2 = objCommonSettings.CheckNull(dg.Item(nLabelInfo2, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempLabelInfo3 = objCommonSettings.CheckNull(dg.Item(nLabelInfo3, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempLabelInfo4 = objCommonSettings.CheckNull(dg.Item(nLabelInfo4, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempRotatePart = objCommonSettings.CheckNull(dg.Item(nRotatePart, j - 1).Value, clsGlobalEnums.nVarType.String)
                    ' Unmapped or empty rotate angles become 90; any other cell value is converted
                    ' to Integer, which throws for non-numeric text and ends the import through
                    ' the outer handler.
                    lRotateAngle = IIf(dg.Item(nRotateAngle, j - 1).Value Is Nothing, 90, IIf(IsDBNull(dg.Item(nRotateAngle, j - 1).Value), 90, dg.Item(nRotateAngle, j - 1).Value))
                    sTempKnowledgeDrw = objCommonSettings.CheckNull(dg.Item(nKnowledgeDraw, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempDOITFile = objCommonSettings.CheckNull(dg.Item(nDOITFile, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempPostProcessor = objCommonSettings.CheckNull(dg.Item(nPostProcessor, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempPrintNests = objCommonSettings.CheckNull(dg.Item(nPrintNests, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempPrintSingle = objCommonSettings.CheckNull(dg.Item(nPrintSingle, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempLabelInfo5 = objCommonSettings.CheckNull(dg.Item(nLabelInfo5, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempLabelInfo6 = objCommonSettings.CheckNull(dg.Item(nLabelInfo6, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempLabelInfo7 = objCommonSettings.CheckNull(dg.Item(nLabelInfo7, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempLabelInfo8 = objCommonSettings.CheckNull(dg.Item(nLabelInfo8, j - 1).Value, clsGlobalEnums.nVarType.String)
                    sTempFillerQty = objCommonSettings.CheckNull(dg.Item(nFillerQty, j - 1).Value, clsGlobalEnums.nVarType.Integer)
                    sTempStartPointLong = objCommonSettings.CheckNull(dg.Item(nStartPointLongestSide, j - 1).Value, clsGlobalEnums.nVarType.Integer)
                    ' These defaults apply only when the cell is Nothing, as it is for unmapped
                    ' columns; IsNothing does not count DBNull as missing.
                    sTempNestRotation = IIf(IsNothing(dg.Item(nNestRotation, j - 1).Value), "Same as Material", dg.Item(nNestRotation, j - 1).Value)
                    strTempMirror = IIf(IsNothing(dg.Item(nMirror, j - 1).Value), False, dg.Item(nMirror, j - 1).Value)
                    strTempMirrorType = IIf(IsNothing(dg.Item(nMirrorType, j - 1).Value), "0", dg.Item(nMirrorType, j - 1).Value)
                    sTempClusterName = IIf(IsNothing(dg.Item(nClusterName, j - 1).Value), "", dg.Item(nClusterName, j - 1).Value)
                    sTempClusterLocPoint = IIf(IsNothing(dg.Item(nClusterLocationPoint, j - 1).Value), "", dg.Item(nClusterLocationPoint, j - 1).Value)
                    sTempClusterNormVector = IIf(IsNothing(dg.Item(nClusterNormalVector, j - 1).Value), "", dg.Item(nClusterNormalVector, j - 1).Value)
                    sTempClusterRotation = IIf(IsNothing(dg.Item(nClusterRotation, j - 1).Value), "", dg.Item(nClusterRotation, j - 1).Value)

                    'Designate Label Print Options
                    Dim nJobPrintNest As Short
                    ' Print choices are trimmed and upper-cased, then YES, 1 or OK give 1, NO or 0
                    ' give 0, and blank or any other text gives 2; so yes gives 1 and maybe gives
                    ' 2.
                    If Len(sTempPrintNests) = 0 Then
                        nJobPrintNest = 2
                    Else
                        Select Case UCase(RTrim(LTrim(sTempPrintNests)))
                            Case "YES", "1", "OK"
                                nJobPrintNest = 1
                            Case "NO", "0"
                                nJobPrintNest = 0
                            Case Else
                                nJobPrintNest = 2
                        End Select
                    End If

                    Dim njobPrintSingle As Short
                    If Len(sTempPrintSingle) = 0 Then
                        njobPrintSingle = 2
                    Else
                        Select Case UCase(RTrim(LTrim(sTempPrintSingle)))
                            Case "YES", "1", "OK"
                                njobPrintSingle = 1
                            Case "NO", "0"
                                njobPrintSingle = 0
                            Case Else
                                njobPrintSingle = 2
                        End Select
                    End If

                    ' A name with no dot gets a dot and the default extension from the registry
                    ' appended. Any dot at all, even one in a folder name, counts as having an
                    ' extension.
                    If Not sTempName.Contains(".") Then
                        sTempName = sTempName & "." & Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "DefaultsDefaultExt", "")
                    End If

                    ' A name equal to the text Part Name gets an empty part type and no default
                    ' folder.
                    If Len(sTempName) > 0 And sTempName <> "Part Name" Then
                        sTempDataType = objCommonSettings.GetPartType(System.IO.Path.GetFileName(sTempName))
                        ' A name that does not start with a drive path such as C:\ is put in the
                        ' system default folder for its part type, and only SCN, DWG and DXF are
                        ' moved; a.scn, if GetPartType returns SCN, becomes DefaultSCNDir\a.scn,
                        ' while a relative name of any other type stays as it is.
                        If Mid(sTempName, 2, 2) <> ":\" Then
                            Select Case UCase(sTempDataType)
                                Case "SCN"
                                    sTempName = Data.SysDef.DefaultSCNDir.Trim & "\" & sTempName
                                Case "DWG"
                                    sTempName = Data.SysDef.DefaultDWGDir.Trim & "\" & sTempName
                                Case "DXF"
                                    sTempName = Data.SysDef.DefaultDXFDir.Trim & "\" & sTempName
                            End Select
                        End If
                    Else
                        sTempDataType = ""
                    End If

                    'create a guid for this nest
                    Dim sKey As String
                    ' One GUID per part serves as its PartGUID and its Expansion10 value, and
                    ' every variable of this part carries it as PartGUID.
                    sKey = objCommonSettings.ReturnGUID()
                    If sTempJobName Is Nothing Then
                        sTempJobName = ""
                    End If
                    ' A blank job name is replaced by the workbook file name; if sExcelFileName is
                    ' Nothing, Split throws and the public FileName is used instead.
                    If sTempJobName.Trim.Length = 0 Then
                        'take the job name from the name of the imported file
                        Dim sDirRec() As String
                        Try
                            sDirRec = sExcelFileName.Split("\")
                        Catch nx As Exception
                            sExcelFileName = Me.FileName
                            sDirRec = sExcelFileName.Split("\")
                        End Try
                        ' Only the text before the first dot is kept, so C:\jobs\Order.v2.xls
                        ' gives the job name Order.
                        Dim nt() As String = sDirRec(sDirRec.Length - 1).Split(".")

                        ' Both branches pass the same values except the job name. The DOIT file,
                        ' knowledge drawing and post processor each fill the primary, secondary
                        ' and job-level columns, the parsed print choices go to JobPrintNest and
                        ' JobPrintSingle, and ShapeDone is True.
                        AddDataItem(sTempName, _
                                    sTempMaterial, _
                                    sTempXDim, _
                                    sTempYDim, _
                                    sTempZDim, _
                                    sTempQty, _
                                    sTempDescription, _
                                    sTempIgnorePanel, _
                                    sTempBackside, _
                                    sTempLabelInfo1, _
                                    sTempLabelInfo2, _
                                    sTempLabelInfo3, _
                                    sTempLabelInfo4, _
                                    "", _
                                    "", _
                                    sTempLabelInfo5, _
                                    sTempLabelInfo6, _
                                    sTempLabelInfo7, _
                                    sTempLabelInfo8, _
                                    "", _
                                    "", _
                                    "", _
                                    sKey, _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    sTempDOITFile, _
                                    sTempDOITFile, _
                                    sTempKnowledgeDrw, _
                                    sTempKnowledgeDrw, _
                                    sTempPostProcessor, _
                                    sTempPostProcessor, _
                                    sTempRotatePart, _
                                    lRotateAngle, _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    sTempDOITFile, _
                                    sTempKnowledgeDrw, _
                                    nJobPrintNest, _
                                    njobPrintSingle, _
                                    sTempPostProcessor, _
                                    nt(0), _
                                    True, _
                                    sTempFillerQty, _
                                    sTempStartPointLong, _
                                    sTempNestRotation, _
                                    strTempMirror, _
                                    strTempMirrorType, _
                                    sTempClusterName, _
                                    sTempClusterLocPoint, _
                                    sTempClusterNormVector, _
                                    sTempClusterRotation, _
                                    sKey)
                    Else
                        AddDataItem(sTempName, _
                                    sTempMaterial, _
                                    sTempXDim, _
                                    sTempYDim, _
                                    sTempZDim, _
                                    sTempQty, _
                                    sTempDescription, _
                                    sTempIgnorePanel, _
                                    sTempBackside, _
                                    sTempLabelInfo1, _
                                    sTempLabelInfo2, _
                                    sTempLabelInfo3, _
                                    sTempLabelInfo4, _
                                    "", _
                                    "", _
                                    sTempLabelInfo5, _
                                    sTempLabelInfo6, _
                                    sTempLabelInfo7, _
                                    sTempLabelInfo8, _
                                    "", _
                                    "", _
                                    "", _
                                    sKey, _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    sTempDOITFile, _
                                    sTempDOITFile, _
                                    sTempKnowledgeDrw, _
                                    sTempKnowledgeDrw, _
                                    sTempPostProcessor, _
                                    sTempPostProcessor, _
                                    sTempRotatePart, _
                                    lRotateAngle, _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    "", _
                                    sTempDOITFile, _
                                    sTempKnowledgeDrw, _
                                    nJobPrintNest, _
                                    njobPrintSingle, _
                                    sTempPostProcessor, _
                                    sTempJobName, _
                                    True, _
                                    sTempFillerQty, _
                                    sTempStartPointLong, _
                                    sTempNestRotation, _
                                    strTempMirror, _
                                    strTempMirrorType, _
                                    sTempClusterName, _
                                    sTempClusterLocPoint, _
                                    sTempClusterNormVector, _
                                    sTempClusterRotation, _
                                    sKey)
                    End If

                    'now go through the columns to see if there are more variables for a particular part.
                    'if yes, add them to the collection - if no, then move on.
                    dtVarItems = New System.Data.DataTable("VarItems")
                    With dtVarItems
                        .Clear()
                        .Columns.Add("VarName", System.Type.GetType("System.String"))
                        .Columns.Add("VarValue", System.Type.GetType("System.String"))
                        .Columns.Add("PartGUID", System.Type.GetType("System.String"))
                        .Columns.Add("VarGUID", System.Type.GetType("System.String"))
                    End With

                    ' SCN parts take their variables from the macro file itself: each entry whose
                    ' Field5 is TAGGED supplies a name from Field2 and a value from Field3.
                    If sTempDataType.Trim = "SCN" Then
                        Try
                            ' If reading fails, Macros is recreated and the read tried once more;
                            ' a second failure ends the import through the outer handler.
                            Macros.read_a_macro_from_file(sTempName)
                        Catch ex As Exception
                            Macros = New clsMacroFunctions
                            Macros.read_a_macro_from_file(sTempName)
                        End Try

                        If Macros.SCNs.Count > 0 Then
                            For Each mac As Object In Macros.SCNs
                                If mac.Field5.trim = "TAGGED" Then
                                    Dim dr As DataRow = dtVarItems.NewRow
                                    dr("VarName") = mac.Field2
                                    dr("VarValue") = mac.Field3
                                    dr("PartGUID") = sKey
                                    dr("VarGUID") = ""
                                    dtVarItems.Rows.Add(dr)
                                End If
                            Next
                        End If
                        ' Macros is replaced after each SCN part, so the next SCN part is read
                        ' into a new instance.
                        Macros = Nothing
                        Macros = New clsMacroFunctions
                    ElseIf sTempDataType.Trim = "MJF" Then 'okay we need to loop through and find variable columns here.
                        For nCounter = dg.ColumnCount - 1 To 0 Step -1

                            If dg.Item(nCounter, 0).Value = "Variable" Then
                                ' DBNull cells, which come from empty sheet cells, are skipped
                                ' before the cell is split into name and value.
                                If Not IsDBNull(dg.Item(nCounter, j - 1).Value) Then
                                    sTempVarName = GetVarNameFromGrid(dg.Item(nCounter, j - 1).Value)
                                    sTempVarQty = GetVarValueFromGrid(dg.Item(nCounter, j - 1).Value)

                                    If Len(sTempVarName) > 0 Then
                                        Dim drVar As DataRow = dtVarItems.NewRow
                                        drVar("VarName") = sTempVarName
                                        drVar("VarValue") = sTempVarQty
                                        drVar("PartGUID") = sKey
                                        drVar("VarGUID") = ""
                                        dtVarItems.Rows.Add(drVar)
                                    End If
                                End If
                            End If
                        Next nCounter

                    End If
                    ' For every part type, Variable cells then overwrite the value of a variable
                    ' already collected under the same name. The match is exact and
                    ' case-sensitive, and a name not already present is not added, so for SCN
                    ' parts the sheet can override a tagged value from the macro file but cannot
                    ' add new ones.
                    For nCounter = dg.ColumnCount - 1 To 0 Step -1
                        If dg.Item(nCounter, 0).Value = "Variable" Then
                            If Not IsDBNull(dg.Item(nCounter, j - 1).Value) Then
                                sTempVarName = GetVarNameFromGrid(dg.Item(nCounter, j - 1).Value)
                                sTempVarQty = GetVarValueFromGrid(dg.Item(nCounter, j - 1).Value)
                                If Len(sTempVarName) > 0 Then
                                    For x As Integer = 0 To dtVarItems.Rows.Count - 1
                                        If dtVarItems.Rows(x)("VarName").trim = sTempVarName Then
                                            dtVarItems.Rows(x)("VarValue") = sTempVarQty
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Next nCounter
                End If

                ' Copies this part's variables into ds VarItems, linked to the DataItems row by
                ' PartGUID. Any exception here is passed on to the outer handler, which ends the
                ' import.
                Try
                    Dim nTempRowCounter As Integer
                    For nTempRowCounter = 0 To dtVarItems.Rows.Count - 1
                        Dim sRowVarName As String = dtVarItems.Rows(nTempRowCounter).Item("VarName")
                        Dim sTempVarValue As String = dtVarItems.Rows(nTempRowCounter).Item("VarValue")
                        Dim sTempVarGUID As String = ""
                        Dim sTempPartGUID As String = dtVarItems.Rows(nTempRowCounter).Item("PartGUID")

                        AddVarItem(sRowVarName, _
                                   sTempVarValue, _
                                   sTempPartGUID, _
                                   sTempVarGUID)
                        dtVarItems.Rows(nTempRowCounter).Item("PartGUID") = sTempPartGUID
                    Next
                    ' Clearing leaves the table empty for a following row whose part name is
                    ' blank, so such a row adds no variables.
                    dtVarItems.Clear()
                Catch ex As Exception
                    Throw
                End Try

                j = j + 1
                ProgressBar1.Value = ProgressBar1.Value + 1
                ' DoEvents lets the progress bar repaint during a long import; the cursor is set
                ' again because processing window messages can restore the default one.
                Application.DoEvents()
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            End While

            ' Gathers the missing part names into one message and removes each listed part from
            ' DataItems.
            Dim x1 As Integer
            Dim oneRecord As String
            oneRecord = ""
            x1 = 0
            Dim npc As Integer
            ' The scan stops at the first empty slot; slots that ReDim left as Nothing compare
            ' equal to an empty string in VB.
            While MissingFiles(x1) <> ""
                oneRecord = oneRecord & vbCrLf & MissingFiles(x1)
                ' Scanning from the end deletes only the last DataItems row with that part name.
                ' The comparison uses PartName as stored, that is after the default-folder step
                ' and, for .mjf parts, after AddDataItem strips the path and extension.
                For npc = Me.ds.Tables("DataItems").Rows.Count - 1 To 0 Step -1
                    If MissingFiles(x1) = Me.ds.Tables("DataItems").Rows(npc).Item("PartName") Then
                        Me.ds.Tables("DataItems").Rows(npc).Delete()
                        Exit For
                    End If
                Next
                x1 = x1 + 1
            End While
            If oneRecord <> "" Then
                MsgBox("The following parts in the imported data file do not exist:" & vbCrLf & oneRecord & vbCrLf & vbCrLf & "Therefore, they have been excluded from the job.", MsgBoxStyle.Information, "Router-SELTEVIA Automation")
            End If
            Cursor.Current = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            ' The message includes the full exception and any inner one. The import stops at the
            ' failing row, and rows already added to ds stay there.
            MsgBox("Error occured in ProcessImportedData. Error Reported was: " & ex.ToString & vbCr & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, ""))
        End Try

        ' Closes the form after a completed import or after the error message; only the early exit
        ' on failed validation keeps it open.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Case-insensitive match of a variable name against sVarArray. Entries are compared as stored,
    ''' so if the stored list has spaces after its commas, those entries keep the leading space and
    ''' a name typed without it will not match.
    ''' </summary>
    Private Function CompareVars(ByVal psVarname) As Boolean
        'We can assume that we are comparing the variable name if the VAR column is set in the grid
        'Use str to see if pstr matches var
        'Does the data qty col match a variable name?
        If psVarname Is Nothing Then Return False
        For x As Integer = 0 To sVarArray.GetUpperBound(0)
            If sVarArray(x).ToUpper = psVarname.ToString.ToUpper Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the quantity from a Variable cell in grid row psRowCount whose name is in sVarArray,
    ''' or -99 when none matches. Columns are scanned right to left and each match overwrites the
    ''' result, so the leftmost matching column wins. For a cell QTY=4 with QTY in the list the
    ''' result is 4; a non-numeric value such as QTY=four throws when converted to Integer.
    ''' </summary>
    Private Function GetQTYVar(ByVal psRowCount As Integer) As Integer
        'We can assume that we are comparing the variable name if the VAR column is set in the grid
        'Use str to see if pstr matches var
        'Does the data qty col match a variable name?

        Dim nColCount As Integer
        nColCount = -99
        Dim lLoop As Integer
        Dim sTempVarName As String = ""
        Dim sTempVarValue As String = ""
        For lLoop = dg.ColumnCount - 1 To 0 Step -1
            If dg.Item(lLoop, 0).Value = "Variable" Then
                If Not IsDBNull(dg.Item(lLoop, psRowCount).Value) Then
                    sTempVarName = GetVarNameFromGrid(dg.Item(lLoop, psRowCount).Value)
                    sTempVarValue = GetVarValueFromGrid(dg.Item(lLoop, psRowCount).Value)
                    If CompareVars(sTempVarName) Then
                        nColCount = sTempVarValue.ToString
                    End If
                End If
            End If
        Next lLoop
        Return nColCount
    End Function

    ''' <summary>
    ''' Appends one DataItems row from the given values. For an .mjf part name the path and
    ''' extension are stripped, IsAssembly becomes 1 and AssemblyGUID is looked up; because these
    ''' parameters are ByRef, the caller's part name variable changes too. A failure while filling
    ''' the row shows a message and the row is not added, and the import goes on with the next row.
    ''' </summary>
    Private Sub AddDataItem(ByRef PartName As String, _
                            ByRef PartMaterial As String, _
                            ByRef XDim As String, _
                            ByRef YDim As String, _
                            ByRef ZDim As String, _
                            ByRef Qty As String, _
                            ByRef Description As String, _
                            ByRef IgnorePanel As String, _
                            ByRef Backside As String, _
                            ByRef LabelInfo1 As String, _
                            ByRef LabelInfo2 As String, _
                            ByRef LabelInfo3 As String, _
                            ByRef LabelInfo4 As String, _
                            ByRef CabvisOrCbware As String, _
                            ByRef ManualOrgin As String, _
                            ByRef LabelInfo5 As String, _
                            ByRef LabelInfo6 As String, _
                            ByRef LabelInfo7 As String, _
                            ByRef LabelInfo8 As String, _
                            ByRef Expansion7 As String, _
                            ByRef Expansion8 As String, _
                            ByRef Expansion9 As String, _
                            ByRef Expansion10 As String, _
                            ByRef NumberOfVars As String, _
                            ByRef PartType As String, _
                            ByRef IsAssembly As String, _
                            ByRef AssemblyGUID As String, _
                            ByRef DOITFilePrimary As String, _
                            ByRef DOITFileSecondary As String, _
                            ByRef KnowDrawPrim As String, _
                            ByRef KnowDrawSec As String, _
                            ByRef PostPrim As String, _
                            ByRef PostSec As String, _
                            ByRef RotatePart As String, _
                            ByRef RotateAngle As Integer, _
                            ByRef PassedPartName As String, _
                            ByRef PartNum As String, _
                            ByRef OrginX As String, _
                            ByRef OrginY As String, _
                            ByRef OrginZ As String, _
                            ByRef UseSecKnow As String, _
                            ByRef UseSecPost As String, _
                            ByRef UseSecDOIT As String, _
                            ByRef InheritJobKnw As String, _
                            ByRef StartPointLong As String, _
                            ByRef InheritLabelData As String, _
                            ByRef CNCFileNameComponent As String, _
                            ByRef InheritPrimDOIT As String, _
                            ByRef InheritPrimKnow As String, _
                            ByRef InheritPrimPost As String, _
                            ByRef JobDOITFile As String, _
                            ByRef JobKNOWFile As String, _
                            ByRef JobPrintNests As Short, _
                            ByRef JobPrintSingle As Short, _
                            ByRef JobPostProcessor As String, _
                            ByRef JobName As String, _
                            ByRef ShapeDone As Boolean, _
                            ByVal FillerQty As Integer, _
                            ByVal StartPointLongestSide As Boolean, _
                            ByVal NestRotation As String, _
                            ByVal Mirror As Boolean, _
                            ByVal MirrorType As String, _
                            ByVal ClusterName As String, _
                            ByVal ClusterLocationPoint As String, _
                            ByVal ClusterNormalVector As String, _
                            ByVal ClusterRotation As String, _
                            Optional ByRef sKey As String = "")

        ' The .mjf test is case-insensitive through ToLower.
        If IO.Path.GetExtension(PartName).ToLower = ".mjf" Then

            'Determine the assembly GUID that will be used for folder import. 
            PartName = IO.Path.GetFileNameWithoutExtension(PartName)
            IsAssembly = "1"
            ' GetjobGUIDFromFolderGUID gets the import folder GUID string read from the registry
            ' and the bare part name; its JobGUID becomes AssemblyGUID.
            AssemblyGUID = Data.GetjobGUIDFromFolderGUID(CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "ImportWizardFolderGUID", ""), String), PartName).JobGUID
        End If

        'Create a new DataRow for our DataItems table
        Dim rdi As DataRow = ds.Tables("DataItems").NewRow

        'Set the value of the DataRow fields.
        Try
            rdi("PartName") = PartName
            rdi("PartMaterial") = PartMaterial
            rdi("XDim") = XDim
            rdi("YDim") = YDim
            rdi("ZDim") = ZDim
            rdi("Qty") = Qty
            rdi("Description") = Description
            rdi("IgnorePanel") = IgnorePanel
            rdi("Backside") = Backside
            rdi("LabelInfo1") = LabelInfo1
            rdi("LabelInfo2") = LabelInfo2
            rdi("LabelInfo3") = LabelInfo3
            rdi("LabelInfo4") = LabelInfo4
            rdi("CabvisOrCbware") = CabvisOrCbware
            rdi("ManualOrgin") = ManualOrgin
            rdi("LabelInfo5") = LabelInfo5
            rdi("LabelInfo6") = LabelInfo6
            rdi("LabelInfo7") = LabelInfo7
            rdi("LabelInfo8") = LabelInfo8
            rdi("Expansion7") = Expansion7
            rdi("Expansion8") = Expansion8
            rdi("Expansion9") = Expansion9
            rdi("Expansion10") = Expansion10
            rdi("NumberOfVars") = NumberOfVars
            rdi("PartType") = PartType
            ' IsAssembly is the only value passed through a converter, CheckBooleanNull, instead
            ' of being stored as given.
            rdi("IsAssembly") = objCommonSettings.CheckBooleanNull(IsAssembly)
            rdi("AssemblyGUID") = AssemblyGUID
            rdi("DOITFilePrimary") = DOITFilePrimary
            rdi("DOITFileSecondary") = DOITFileSecondary
            rdi("KnowDrawPrim") = KnowDrawPrim
            rdi("KnowDrawSec") = KnowDrawSec
            rdi("PostPrim") = PostPrim
            rdi("PostSec") = PostSec
            rdi("RotatePart") = RotatePart
            ' RotateAngle goes into an Int16 column, so an angle outside -32768 to 32767 fails
            ' here and the row is skipped after the failure message.
            rdi("RotateAngle") = RotateAngle
            rdi("PassedPartName") = PassedPartName
            rdi("PartNum") = PartNum
            rdi("OrginX") = OrginX
            rdi("OrginY") = OrginY
            rdi("OrginZ") = OrginZ
            rdi("UseSecKnow") = UseSecKnow
            rdi("UseSecPost") = UseSecPost
            rdi("UseSecDOIT") = UseSecDOIT
            rdi("InheritJobKnw") = InheritJobKnw
            rdi("StartPointLong") = StartPointLong
            rdi("InheritLabelData") = InheritLabelData
            rdi("CNCFileNameComponent") = CNCFileNameComponent
            rdi("InheritPrimDOIT") = InheritPrimDOIT
            rdi("InheritPrimKnow") = InheritPrimKnow
            rdi("InheritPrimPost") = InheritPrimPost
            rdi("JobDOITFile") = JobDOITFile
            rdi("JobKNOWFile") = JobKNOWFile
            rdi("JobPrintNest") = JobPrintNests
            rdi("JobPrintSingle") = JobPrintSingle
            rdi("JobPostProcessor") = JobPostProcessor
            rdi("JobName") = JobName
            rdi("ShapeDone") = ShapeDone
            rdi("PartGUID") = sKey
            rdi("FillerQty") = FillerQty
            rdi("StartPointLongestSide") = StartPointLongestSide
            rdi("NestRotation") = NestRotation
            rdi("Mirror") = Mirror
            rdi("MirrorType") = MirrorType
            rdi("ClusterName") = ClusterName
            rdi("ClusterLocationPoint") = ClusterLocationPoint
            rdi("ClusterNormalVector") = ClusterNormalVector
            rdi("ClusterRotation") = ClusterRotation

            'Add the row to the DataItems data table.
            ds.Tables("DataItems").Rows.Add(rdi)
        Catch ex As Exception
            MsgBox("Failure in AddDataItem")
        End Try
    End Sub

    ''' <summary>
    ''' Appends one VarItems row; the optional sKey becomes VarGUID, and ProcessImportedData passes
    ''' an empty string for it. Unlike AddDataItem, errors here are not caught and go to the
    ''' caller's handler.
    ''' </summary>
    Private Sub AddVarItem(ByRef VarName As String, _
                           ByRef VarValue As String, _
                           ByRef PartGUID As String, _
                           Optional ByRef sKey As String = "")


        'Create a new DataRow for our VarItems table
        Dim riv As DataRow = ds.Tables("VarItems").NewRow

        'Set the value of the DataRow fields.
        With riv
            .Item("VarName") = VarName
            .Item("VarValue") = VarValue
            .Item("PartGUID") = PartGUID
            .Item("VarGUID") = sKey
        End With

        'Add the row to the VarItems data table.
        ds.Tables("VarItems").Rows.Add(riv)
    End Sub

    Private Sub cboWorkSheets_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWorkSheets.SelectedIndexChanged
        ' Reloads only on a user change, since changes made during ImportExcelSpreadsheet are
        ' ignored through mbLoadingData. ImportExcelSpreadsheet keeps row 0, so the mappings carry
        ' over to the newly chosen sheet.
        If Not mbLoadingData Then
            'just go ahead and reload the wb and ws and also pass the wsname to the function
            ImportExcelSpreadsheet(sExcelFileName, cboWorkSheets.Text)

        End If
        'There seems to be a bug when processing cboworksheets.selectedindexchanged so that when refreshing the worksheets to select from
        'sometimes you get the same list as you had before.  I have no idea what posesses the SelectedIndexChanged to fire off sometimes, when
        'other times changing from Sheet 1 to Sheet 2, then going back to Sheet 1 does not (the same list remains and the dropdown list's text
        'property does not change when we want it to.  Ps. dropdowns are a necessary evil.
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim frmVarQty As New x_frmVarQTY
        frmVarQty.ShowDialog()
        ' The quantity variable list is read again after the dialog closes, so whatever the
        ' registry holds by then is used in the next import without reopening this form.
        LoadVarArray()

    End Sub
End Class
