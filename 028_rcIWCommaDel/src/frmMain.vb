' Lets a user map the fields of a comma-delimited file to part attributes, then turns each data
' line into a part row for a job. The chosen file is read into the grid dg. Row 0 of dg holds one
' combo cell per column naming the field that column carries, and an .xls file is first turned
' into a CSV by an external converter. A saved format records the header-row count and the column
' mapping as a text spec, which FormatGrid replays after reloading the file. ProcessImportedData
' checks the mapping, writes each part into the DataItems table of ds and its variables into
' VarItems, linked by PartGUID, and then closes the form; InitialLoad must run first, with Data
' already set.
Imports Excel
Imports DTG
Imports rcIWDataCollection.RCIWGlobals
Imports rcIWDataCollection.IWDataCollection
Imports rcNewDataLayer

''' <summary>
''' State is shared across the handlers through fields: sExcelFileName is the text file the grid
''' shows, sJbName is the file the user picked, and ds collects the import result.
''' </summary>
Public Class frmMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' When non-empty, ValidateData accepts a mapping that has no Part Material column.
    ''' </summary>
    Public DefaultMaterial As String = ""
    ''' <summary>
    ''' Path picked in btnSelectFile_Click, kept before any .xls conversion replaces sExcelFileName.
    ''' ProcessImportedData takes the job name from this file's name when a row has none.
    ''' </summary>
    Dim sJbName As String = ""
    ''' <summary>
    ''' True in a 64-bit process; btnSelectFile_Click then offers an extra .xls-only entry in its
    ''' filter list.
    ''' </summary>
    Public b64 As Boolean
    ''' <summary>
    ''' Supplies the saved import formats, the default part directories, the default job quantity
    ''' and assembly lookups. LoadFormatCombo reads it during InitialLoad, so it has to be set
    ''' before the form loads.
    ''' </summary>
    Public Data As clsInterface
    ''' <summary>
    ''' Holds the import result: CreateTables adds DataItems, with one row per part, and VarItems,
    ''' with one row per part variable that points back to its part through PartGUID.
    ''' </summary>
    Public ds As New DataSet
    Private SCN As clsSCNs
    ''' <summary>
    ''' Reader for .scn part files. ProcessImportedData swaps in a new instance after each SCN part,
    ''' so one part's macros are not seen by the next.
    ''' </summary>
    Private Macros As clsMacroFunctions
    ''' <summary>
    ''' Path of the text file currently in the grid. For a converted spreadsheet this is the
    ''' converter's CSV, not the file the user picked.
    ''' </summary>
    Public sExcelFileName As String
    Private nVariableNumber As Short
    Private nIgnoreNumber As Short
    ''' <summary>
    ''' When True, every part takes the default job's quantity instead of its Qty column.
    ''' </summary>
    Public UseDefaultQTY As Boolean = False
    ''' <summary>
    ''' Set by ValidateData when a Qty column is mapped; ProcessImportedData reads it when choosing
    ''' where a quantity comes from.
    ''' </summary>
    Private bQtyColFound As Boolean
    Public DefaultExt As String
    Public DefaultPath As String
    ''' <summary>
    ''' Fallback path that ApplyFormat uses when no file has been loaded yet.
    ''' </summary>
    Public FileName As String
    Const IGNORE As Short = 1
    Const PART_NAME As Short = 2
    Const PART_MATERIAL As Short = 3
    Const QUANTITY As Short = 4
    Const XDIM As Short = 5
    Const YDIM As Short = 6
    Const ZDIM As Short = 7
    Const IGNORE_PANEL As Short = 8
    Const BACKSIDE As Short = 9
    Const DESCRIPTION As Short = 9
    Const LABEL_INFO_1 As Short = 10
    Const LABEL_INFO_2 As Short = 11
    Const LABEL_INFO_3 As Short = 12
    Const LABEL_INFO_4 As Short = 13
    Const ROTATE_PART As Short = 14
    Const KNOWLEDGEDRAW As Short = 15
    Const DOITFILE As Short = 16
    Const POSTPROCESSOR As Short = 17
    Const PRINTNESTS As Short = 18
    Const PRINTSINGLE As Short = 19
    Const JOB_NAME As Short = 20
    Const VARIABLE As Short = 21
    Const LABEL_INFO_5 As Short = 22
    Const LABEL_INFO_6 As Short = 23
    Const LABEL_INFO_7 As Short = 24
    Const LABEL_INFO_8 As Short = 25
    Const FILLERQTY As Short = 26
    Const ROTATE_ANGLE As Short = 27
    Const START_POINT_LONGEST_SIDE As Short = 28
    Const NEST_ROTATION As Short = 29
    Const MIRROR As Short = 30
    Const MIRROR_TYPE As Short = 31
    Private mbLoadingData As Boolean

    Private Sub cmdImport_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ProcessImportedData(False, "")

    End Sub
    ''' <summary>
    ''' Rebuilds the grid from nothing and reloads the current file, which resets every column
    ''' mapping to "Select Data Type". FormatGrid relies on this to start from a clean grid before
    ''' writing a saved mapping.
    ''' </summary>
    Private Sub ReInterpretData()
        ReInitGrid()
        ImportExcelSpreadsheet(sExcelFileName)
    End Sub
    ''' <summary>
    ''' Names from the comma-separated ImportWizardQTYVARS registry value. Split always returns at
    ''' least one element, so the array holds a single empty string when the value is absent.
    ''' </summary>
    Private sVarArray() As String

    Private Sub LoadVarArray()
        Dim sVar As String = ""
        sVar = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "ImportWizardQTYVARS", "")
        ' GetValue gives Nothing when the registry key itself is missing; the empty string keeps
        ' the Split below from failing.
        If sVar Is Nothing Then sVar = ""
        sVarArray = sVar.Split(",")
    End Sub

    ''' <summary>
    ''' Called from the form's Load event. A second call fails in CreateTables, because a DataSet
    ''' refuses a second table named DataItems. The order matters: ReInitGrid builds the 300 mapping
    ''' columns that ImportExcelSpreadsheet and FormatGrid index into, and LoadFormatCombo needs
    ''' Data.
    ''' </summary>
    Public Sub InitialLoad()
        LoadVarArray()
        ' IntPtr is 8 bytes only in a 64-bit process.
        If IntPtr.Size = 8 Then
            b64 = True
        Else
            b64 = False
        End If
        CreateTables()
        SCN = New clsSCNs
        Macros = New clsMacroFunctions
        ReInitGrid()
        LoadFormatCombo()
        StatusBar1.Items(0).AutoSize = True
        StatusBar1.Items(1).AutoSize = True
    End Sub
    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        InitialLoad()

    End Sub
    ''' <summary>
    ''' Every column is text except RotateAngle, JobPrintNest, FillerQty, PackingDirection and
    ''' SheetOrgin (Int16) and JobPrintSingle, ShapeDone, StartPointLongestSide and MaterialFormat
    ''' (Boolean). A value AddDataItem cannot convert to its column's type makes that part's row
    ''' fail.
    ''' </summary>
    Private Sub CreateTables()
        ds.Tables.Add("DataItems")
        With ds.Tables("DataItems")
            .Columns.Add("PartName", Type.GetType("System.String"))
            .Columns.Add("PartMaterial", Type.GetType("System.String"))
            .Columns.Add("XDim", Type.GetType("System.String"))
            .Columns.Add("YDim", Type.GetType("System.String"))
            .Columns.Add("ZDim", Type.GetType("System.String"))
            .Columns.Add("Qty", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
            .Columns.Add("IgnorePanel", Type.GetType("System.String"))
            .Columns.Add("Backside", Type.GetType("System.String"))
            .Columns.Add("LabelInfo1", Type.GetType("System.String"))
            .Columns.Add("LabelInfo2", Type.GetType("System.String"))
            .Columns.Add("LabelInfo3", Type.GetType("System.String"))
            .Columns.Add("LabelInfo4", Type.GetType("System.String"))
            .Columns.Add("LabelInfo5", Type.GetType("System.String"))
            .Columns.Add("LabelInfo6", Type.GetType("System.String"))
            .Columns.Add("LabelInfo7", Type.GetType("System.String"))
            .Columns.Add("LabelInfo8", Type.GetType("System.String"))
            .Columns.Add("CabvisOrCbware", Type.GetType("System.String"))
            .Columns.Add("ManualOrgin", Type.GetType("System.String"))
            .Columns.Add("Expansion7", Type.GetType("System.String"))
            .Columns.Add("Expansion8", Type.GetType("System.String"))
            .Columns.Add("Expansion9", Type.GetType("System.String"))
            .Columns.Add("Expansion10", Type.GetType("System.String"))
            .Columns.Add("NumberOfVars", Type.GetType("System.String"))
            .Columns.Add("PartType", Type.GetType("System.String"))
            .Columns.Add("IsAssembly", Type.GetType("System.String"))
            .Columns.Add("AssemblyGUID", Type.GetType("System.String"))
            .Columns.Add("DOITFilePrimary", Type.GetType("System.String"))
            .Columns.Add("DOITFileSecondary", Type.GetType("System.String"))
            .Columns.Add("KnowDrawPrim", Type.GetType("System.String"))
            .Columns.Add("KnowDrawSec", Type.GetType("System.String"))
            .Columns.Add("PostPrim", Type.GetType("System.String"))
            .Columns.Add("PostSec", Type.GetType("System.String"))
            .Columns.Add("RotatePart", Type.GetType("System.String"))
            .Columns.Add("RotateAngle", Type.GetType("System.Int16"))
            .Columns.Add("PassedPartName", Type.GetType("System.String"))
            .Columns.Add("PartNum", Type.GetType("System.String"))
            .Columns.Add("OrginX", Type.GetType("System.String"))
            .Columns.Add("OrginY", Type.GetType("System.String"))
            .Columns.Add("OrginZ", Type.GetType("System.String"))
            .Columns.Add("UseSecKnow", Type.GetType("System.String"))
            .Columns.Add("UseSecPost", Type.GetType("System.String"))
            .Columns.Add("UseSecDOIT", Type.GetType("System.String"))
            .Columns.Add("InheritJobKnw", Type.GetType("System.String"))
            .Columns.Add("StartPointLong", Type.GetType("System.String"))
            .Columns.Add("InheritLabelData", Type.GetType("System.String"))
            .Columns.Add("CNCFileNameComponent", Type.GetType("System.String"))
            .Columns.Add("InheritPrimDOIT", Type.GetType("System.String"))
            .Columns.Add("InheritPrimKnow", Type.GetType("System.String"))
            .Columns.Add("InheritPrimPost", Type.GetType("System.String"))
            .Columns.Add("JobDOITFile", Type.GetType("System.String"))
            .Columns.Add("JobKnowFile", Type.GetType("System.String"))
            .Columns.Add("JobPrintNest", Type.GetType("System.Int16"))
            .Columns.Add("JobPrintSingle", Type.GetType("System.Boolean"))
            .Columns.Add("JobPostProcessor", Type.GetType("System.String"))
            .Columns.Add("JobName", Type.GetType("System.String"))
            .Columns.Add("ShapeDone", Type.GetType("System.Boolean"))
            .Columns.Add("PartGUID", Type.GetType("System.String"))
            .Columns.Add("FillerQty", Type.GetType("System.Int16"))
            .Columns.Add("StartPointLongestSide", Type.GetType("System.Boolean"))
            .Columns.Add("NestRotation", Type.GetType("System.String"))
            .Columns.Add("Mirror", Type.GetType("System.String"))
            .Columns.Add("MirrorType", Type.GetType("System.String"))
            .Columns.Add("MaterialFormat", Type.GetType("System.Boolean"))
            .Columns.Add("ClusterName", Type.GetType("System.String"))
            .Columns.Add("ClusterLocationPoint", Type.GetType("System.String"))
            .Columns.Add("ClusterNormalVector", Type.GetType("System.String"))
            .Columns.Add("ClusterRotation", Type.GetType("System.String"))
            .Columns.Add("ClusterExpansion1", Type.GetType("System.String"))
            .Columns.Add("ClusterExpansion2", Type.GetType("System.String"))
            .Columns.Add("PackingDirection", Type.GetType("System.Int16"))
            .Columns.Add("NestingStart", Type.GetType("System.String"))
            .Columns.Add("SheetOrgin", Type.GetType("System.Int16"))
            .Columns.Add("NCCodeExtension", Type.GetType("System.String"))

        End With
        ' PartGUID here equals the PartGUID of the DataItems row the variable belongs to. VarGUID
        ' comes from AddVarItem's sKey, which the callers in this form leave empty.
        ds.Tables.Add("VarItems")
        With ds.Tables("VarItems")
            .Columns.Add("VarName", Type.GetType("System.String"))
            .Columns.Add("VarValue", Type.GetType("System.String"))
            .Columns.Add("PartGUID", Type.GetType("System.String"))
            .Columns.Add("VarGUID", Type.GetType("System.String"))
        End With
    End Sub
    ''' <summary>
    ''' Builds columns Field1 to Field300, since 300 - x + 1 counts up from 1 as x counts down. It
    ''' also builds a single row of combo cells, one per column, each starting at "Select Data
    ''' Type".
    ''' </summary>
    Private Sub LoadCombos()
        Dim comboClmn As DataGridViewComboBoxCell
        Dim x As Short
        Dim CelLstRow As New DataGridViewRow
        For x = 300 To 1 Step -1
            comboClmn = New DataGridViewComboBoxCell
            dg.Columns.Add("Field" & 300 - x + 1, "Field " & 300 - x + 1)
            dg.Columns(dg.Columns.Count - 1).SortMode = DataGridViewColumnSortMode.NotSortable
            If x = 300 Then
                ' A placeholder row is added once the first column exists. It is removed after the
                ' combo row is appended, which leaves the combo row at index 0, the row every
                ' other method reads as the mapping.
                dg.Rows.Add()
            End If
            ' These captions are the exact strings that ValidateData, FormatGrid,
            ' ProcessImportedData and btnSaveFormat_Click compare or store. Renaming an item here
            ' means renaming it in all of them and in any saved format specs.
            comboClmn.Items.Add("Select Data Type")
            comboClmn.Items.Add("Ignore")
            comboClmn.Items.Add("Part Name")
            comboClmn.Items.Add("Part Material")
            comboClmn.Items.Add("Qty")
            comboClmn.Items.Add("X Dim")
            comboClmn.Items.Add("Y Dim")
            comboClmn.Items.Add("Z Dim")
            comboClmn.Items.Add("Ignore Panel")
            comboClmn.Items.Add("Backside")
            comboClmn.Items.Add("Description")
            comboClmn.Items.Add("Label Info 1")
            comboClmn.Items.Add("Label Info 2")
            comboClmn.Items.Add("Label Info 3")
            comboClmn.Items.Add("Label Info 4")
            comboClmn.Items.Add("Label Info 5")
            comboClmn.Items.Add("Label Info 6")
            comboClmn.Items.Add("Label Info 7")
            comboClmn.Items.Add("Label Info 8")
            comboClmn.Items.Add("Rotate Part")
            comboClmn.Items.Add("Rotate Angle")
            comboClmn.Items.Add("Knowledge Drawing")
            comboClmn.Items.Add("DOIT File")
            comboClmn.Items.Add("Post Processor")
            comboClmn.Items.Add("Print Nests")
            comboClmn.Items.Add("Print Single Parts")
            comboClmn.Items.Add("Job Name")
            comboClmn.Items.Add("Filler Qty")
            comboClmn.Items.Add("Start Point Longest Side")
            comboClmn.Items.Add("Nest Rotation")
            comboClmn.Items.Add("Mirror")
            comboClmn.Items.Add("Mirror Type")
            comboClmn.Items.Add("Veneer Match Name")
            comboClmn.Items.Add("Veneer Match Location Point")
            comboClmn.Items.Add("Veneer Match Rotation")
            comboClmn.Items.Add("Packing Direction")
            comboClmn.Items.Add("Nesting Start")
            comboClmn.Items.Add("Sheet Origin")
            comboClmn.Items.Add("NCCode Extension")
            comboClmn.Items.Add("Variable")
            comboClmn.Value = "Select Data Type"
            CelLstRow.Cells.Add(comboClmn)

        Next
        dg.Rows.Add(CelLstRow)
        dg.Rows.RemoveAt(0)
    End Sub


    ''' <summary>
    ''' Returns psPath up to and including its last backslash or slash: "C:\Jobs\a.csv" gives
    ''' "C:\Jobs\" (a slash as in the names Mono's file dialog gives). With neither the result is Nothing.
    ''' </summary>
    Function GetPath(ByVal psPath As String) As String
        Dim ext As String
        Dim x As Short
        ' Scans from the right, so the last separator wins. For "C:\Jobs\a.csv" (13 characters)
        ' the scan stops at x = 8, intLen becomes 5, and Mid keeps the first 8 characters.
        For x = Len(psPath) To 1 Step -1
            If Mid(psPath, x, 1) = "\" Or Mid(psPath, x, 1) = "/" Then
                Dim intLen As Short
                intLen = Len(psPath) - x
                ext = Mid(psPath, 1, Len(psPath) - intLen)
                ' Setting x to 0 makes the Step -1 end the loop right after this first match.
                x = 0
            End If
        Next x

        Return ext
    End Function
    ''' <summary>
    ''' Reads the mapping row from the last column to the first. Besides returning its result it
    ''' sets the field bQtyColFound, which ProcessImportedData reads later, so it has to run before
    ''' that method's row loop.
    ''' </summary>
    Private Function ValidateData() As Boolean
        'Routines
        '1.  Check for a part name column in grid, if not exit - Required
        '2.  Check for zero or one part material
        '   a.  If zero part material, test for Default Material
        '   b.  If no default material, exit
        Dim bPartName As Boolean
        Dim bPartMaterial As Boolean
        Dim bQty As Boolean
        Dim x As Short
        x = dg.ColumnCount
        bPartName = False
        bPartMaterial = False
        bQty = False
        bQtyColFound = False
        While x > 0
            If dg.Item(x - 1, 0).Value = "Part Name" Then bPartName = True
            ' Through the ElseIf, a non-empty DefaultMaterial counts as a material on any column.
            ' The material test then passes whenever the grid has at least one column.
            If dg.Item(x - 1, 0).Value = "Part Material" Then
                bPartMaterial = True
            ElseIf Me.DefaultMaterial.Length > 0 Then
                bPartMaterial = True
            End If
            If dg.Item(x - 1, 0).Value = "Qty" Then
                bQty = True
                bQtyColFound = True
            End If
            x -= 1
        End While
        ' All three must hold. For example, with Part Name and Qty mapped, no material column and
        ' an empty DefaultMaterial, the result is False.
        If bPartName And bPartMaterial And bQty Then
            ValidateData = True
        Else
            ValidateData = False
        End If


    End Function
    ''' <summary>
    ''' Drops every row and column, so both the loaded data and the user's mapping are lost; the
    ''' callers reload the file afterwards.
    ''' </summary>
    Private Sub ReInitGrid()
        nVariableNumber = 21
        nIgnoreNumber = -1
        dg.Rows.Clear()
        dg.Columns.Clear()
        Me.LoadCombos()
    End Sub
    ''' <summary>
    ''' Parses a "name=value" cell and returns the part before the first "=", so "WIDTH=24" gives
    ''' "WIDTH". Empty text and the literal "VARIABLE" leave Var unset, so the result is Nothing.
    ''' </summary>
    Private Function GetVarNameFromGrid(ByVal psString) As String
        'Set psString to input
        'Examine from the left for the 'equals' sign
        'Get string to the left of the equals sign and store the character position in a variable
        'Substring the grid from 1 to the character position, store in psString
        'Return psString to the calling function
        Dim lAltCharPos As Short
        Dim Var As String
        psString = psString.trim
        If Len(psString) <> 0 Then
            If psString <> "VARIABLE" Then
                For lCounter As Short = 1 To Len(psString)
                    If Mid(psString, lCounter, 1) = "=" Then lAltCharPos = lCounter : Exit For
                Next
                Try
                    ' Without an "=", the position stays 0 and Mid is asked for a length of -1 and
                    ' throws. The catch then returns an empty name, which callers treat as no
                    ' variable.
                    Var = Mid(psString, 1, lAltCharPos - 1)
                Catch ex As Exception
                    Var = ""
                End Try
            End If
        End If
        Return Var
    End Function
    ''' <summary>
    ''' Returns the text after the first "=". In "WIDTH=24" the "=" sits at 6, so Mid starts at 7
    ''' and gives "24". Without an "=", the whole trimmed text comes back; empty text and "VARIABLE"
    ''' give Nothing.
    ''' </summary>
    Private Function GetVarValueFromGrid(ByVal psString) As String
        'Set psString to input
        'Examine from the left for the 'equals' sign
        'Return the text to the right of the equals sign
        Dim lAltCharPos As Short
        Dim Var As String
        ''Test for a blank ( variable deleted
        psString = psString.trim
        If psString <> "VARIABLE" Then
            If Len(psString) <> 0 Then
                For lCounter As Short = 1 To Len(psString)
                    If Mid(psString, lCounter, 1) = "=" Then lAltCharPos = lCounter : Exit For
                Next
                Var = Mid(psString, lAltCharPos + 1, Len(psString))
            End If
        End If
        GetVarValueFromGrid = Var

    End Function
    ''' <summary>
    ''' Lists every saved format name from Data. If Data is Nothing, the resulting exception is
    ''' shown and the list stays empty.
    ''' </summary>
    Private Sub LoadFormatCombo()
        Try
            For Each wizformat In Me.Data.Entity_List_WizFormats
                Me.cboSavedFormat.Items.Add(wizformat.FormatName)
            Next

        Catch ex As Exception
            MsgBox("Error occurred in " & System.Reflection.MethodBase.GetCurrentMethod.Name & ". Error message is: " & ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Replays a spec of the form "&lt;header rows&gt;,&lt;field 1&gt;,...,&lt;field n&gt;:" as
    ''' written by btnSaveFormat_Click, collecting characters in sVar until a comma or colon. The
    ''' first comma sets the header count and reloads the file through ReInterpretData, which clears
    ''' the grid, so every mapping written after it lands on the fresh grid.
    ''' </summary>
    Private Sub FormatGrid(ByVal psFormat As String)
        Dim sFormat As String
        Dim nParseCounter As Short
        Dim nSubStringStart As Short
        Dim bEOS As Boolean
        bEOS = False
        nParseCounter = 1
        nSubStringStart = 1
        Dim sVar As String
        Dim bHeader As Boolean
        Dim nColNum As Short = 0
        While bEOS = False
            ' nParseCounter indexes into psFormat, which is cut after each comma. Resetting the
            ' counter to 0 there lets the increment at the bottom of the loop restart it at 1 on
            ' the remainder.
            sFormat = Mid(psFormat, nParseCounter, 1)
            If sFormat = "," Then
                If Not bHeader Then
                    bHeader = True
                    ' Comparing with the text box converts its text to a number; the box is
                    ' rewritten only when the count differs.
                    If CInt(sVar) <> txtHeaderRows.Text Then
                        txtHeaderRows.Text = CInt(sVar)
                    End If
                    ReInterpretData()
                Else
                    'Insert column name here
                    dg.Item(nColNum, 0).Value = sVar
                    ProcessColumnFormat(nColNum + 1, sVar)
                    nColNum += 1
                End If
                sVar = ""
                nSubStringStart = nParseCounter + 1
                psFormat = Mid(psFormat, nSubStringStart)
                nParseCounter = 0
            ElseIf sFormat = ":" Then
                ' For "1,Part Name,Qty,Part Material:", the header count is 1, column 0 gets Part
                ' Name, column 1 gets Qty, and here column 2 gets Part Material. An unknown
                ' caption in this last place becomes "Select Data Type".
                Select Case sVar
                    Case "Ignore"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Part Name"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Part Material"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Qty"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "X Dim"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Y Dim"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Z Dim"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Ignore Panel"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Backside"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Description"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Label Info 1"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Label Info 2"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Label Info 3"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Label Info 4"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Rotate Part"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Knowledge Drawing"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "DOIT File"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Post Processor"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Print Nests"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Print Single Parts"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Job Name"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Variable"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Label Info 5"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Label Info 6"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Label Info 7"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Label Info 8"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Filler Qty"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Rotate Angle"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Start Point Longest Side"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Nest Rotation"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Mirror"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Mirror Type"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Veneer Match Name"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Veneer Match Location Point"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Veneer Match Rotation"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Packing Direction"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Nesting Start"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "Sheet Origin"
                        dg.Item(nColNum, 0).Value = sVar
                    Case "NCCode Extension"
                        dg.Item(nColNum, 0).Value = sVar
                    Case Else
                        dg.Item(nColNum, 0).Value = "Select Data Type"
                End Select
                ProcessColumnFormat(nColNum + 1, sVar)
                nColNum += 1
                nColNum = nColNum + 1
                bEOS = True
            Else
                sVar = sVar & Mid(psFormat, nParseCounter, 1)
            End If
            nParseCounter = nParseCounter + 1
        End While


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
            Case "Veneer Match Name"
            Case "Veneer Match Location Point"
            Case "Veneer Match Rotation"
            Case "Packing Direction"
            Case "Nesting Start"
            Case "Sheet Origin"
            Case "NCCode Extension"

        End Select

    End Sub
    Private Sub txtHeaderRows_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtHeaderRows.Validated
        ' Both non-numeric text and a negative count become 0 before the reload. With no file
        ' loaded, ImportExcelSpreadsheet's catch shows the resulting error.
        If Not IsNumeric(Me.txtHeaderRows.Text) Then
            txtHeaderRows.Text = 0
        End If
        If Me.txtHeaderRows.Text < 0 Then
            Me.txtHeaderRows.Text = 0
        End If
        ImportExcelSpreadsheet(sExcelFileName)

    End Sub
    ''' <summary>
    ''' Finds the format by name, ignoring case and surrounding spaces, and replays its spec. With
    ''' no file loaded it falls back to FileName without reloading, because FormatGrid reloads that
    ''' path itself when it reads the header count. With no matching name, only the reload in the
    ''' first branch happens.
    ''' </summary>
    Public Sub ApplyFormat(ByVal pstrFormatName As String)
        Try
            If Not sExcelFileName Is Nothing Then
                ReInterpretData()
            Else
                sExcelFileName = Me.FileName
            End If
            For Each wizformat In Me.Data.Entity_List_WizFormats
                If wizformat.FormatName.Trim.ToUpper = pstrFormatName.Trim.ToUpper Then
                    FormatGrid(wizformat.FormatSpec)
                    Exit For
                End If
            Next
        Catch ex As Exception
            MsgBox("Error occurred in " & System.Reflection.MethodBase.GetCurrentMethod.Name & ". Error message is: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the format named by the combo's text from Data's list, then removes that name from
    ''' the combo items. A name Data does not find changes nothing and shows no message.
    ''' </summary>
    Private Sub btnDeleteFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteFormat.Click
        Try
            Dim nCounter As Integer
            Dim wizformat As WizFormat

            wizformat = Me.Data.Entity_List_WizFormats.Retrieve(Me.cboSavedFormat.Text)
            If Not wizformat Is Nothing Then
                Me.Data.Entity_List_WizFormats.Remove(wizformat, True)
                For nCounter = Me.cboSavedFormat.Items.Count - 1 To 0 Step -1
                    If Me.cboSavedFormat.Items(nCounter) = Me.cboSavedFormat.Text Then
                        Me.cboSavedFormat.Items.RemoveAt(nCounter)
                        Me.cboSavedFormat.Text = ""
                        MsgBox("This saved format has been deleted.", MsgBoxStyle.Information, "Format Deleted")
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox("Error occurred in " & System.Reflection.MethodBase.GetCurrentMethod.Name & ". Error message is: " & ex.Message)
        End Try


    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ReInterpretData()
    End Sub

    Private Sub btnSaveFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveFormat.Click
        ' TopMost is dropped while the input box is open, so the form does not sit on top of it,
        ' and restored afterwards.
        Me.TopMost = False
        Dim sNewFormatSpec As String = ""
        Dim sFormatName As String
        sNewFormatSpec = txtHeaderRows.Text
        ' Only visible columns are written. ImportExcelSpreadsheet hides Field(n+2) to Field299
        ' for an n-field file but never touches Field300. So a three-field file with one header
        ' row, saved with its first three columns mapped, gives "1,Part Name,Qty,Part
        ' Material,Select Data Type,Select Data Type:".
        For nCounter As Integer = 0 To (dg.ColumnCount - 1)
            If dg.Columns(nCounter).Visible Then
                sNewFormatSpec = sNewFormatSpec & ","
                sNewFormatSpec &= LTrim(RTrim(dg.Item(nCounter, 0).Value))
            End If
        Next
        sNewFormatSpec = sNewFormatSpec & ":"
        sFormatName = InputBox("Please enter a name for this format.", "Saved Format Name")
        Me.TopMost = True
        If Len(sFormatName) > 0 Then
            Dim wizformat As WizFormat
            ' An existing format is found by the trimmed name, while a new format is stored under
            ' the name exactly as typed.
            wizformat = Me.Data.Entity_List_WizFormats.Retrieve(sFormatName.Trim)
            If wizformat Is Nothing Then
                wizformat = New WizFormat
                wizformat.FormatName = sFormatName
                wizformat.FormatSpec = sNewFormatSpec
                ' Only a new format records optMatCode; overwriting keeps the MaterialFormat
                ' already stored.
                wizformat.MaterialFormat = optMatCode.Checked
                Me.Data.Entity_List_WizFormats.Add(wizformat, True)
                Me.cboSavedFormat.Items.Add(sFormatName)
            Else
                ' Answering No returns without saving anything; the user has to press Save again
                ' to enter another name.
                If MessageBox.Show("Name already exists.  Do you want to overwrite the existing format?" & vbNewLine & vbNewLine & "Click Yes to overwrite the existing format." & vbNewLine & vbNewLine & "Click No to enter another name.", "Name Exists", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    wizformat.FormatName = sFormatName
                    wizformat.FormatSpec = sNewFormatSpec
                    Me.Data.SaveChanges(Me.Name)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the chosen file directly as text, without the .xls conversion done in
    ''' btnSelectFile_Click, and leaves sJbName unchanged.
    ''' </summary>
    Private Sub tsbSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim pathvalue As Object = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "PathsLastSelectedCommaPath", "")
        If Len(pathvalue) > 0 Then
            OpenFileDialog1.InitialDirectory = pathvalue
        Else
            OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
        End If
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Excel Files (*.xls)|*.xls|All Files (*.*)|*.*"


        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            sExcelFileName = OpenFileDialog1.FileName
            ' Remembers the folder of the picked file for the next dialog.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "PathsLastSelectedCommaPath", GetPath(OpenFileDialog1.FileName))
            ImportExcelSpreadsheet(OpenFileDialog1.FileName)
            StatusBar1.Items(1).Text = "Data File: " & OpenFileDialog1.FileName
            txtHeaderRows.Enabled = True
            cboSavedFormat.Enabled = True
            btnDeleteFormat.Enabled = True
            btnRefresh.Enabled = True
            btnImport.Enabled = True
            btnSaveFormat.Enabled = True
        End If
    End Sub

    Private Sub tsbImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ProcessImportedData(False, "")
    End Sub

    Private Sub dg_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dg.CellBeginEdit
        ' Only the mapping row at index 0 can be edited; data rows are read-only in the grid.
        If e.RowIndex <> 0 Then e.Cancel = True
    End Sub

    Private Sub cboSavedFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSavedFormat.SelectedIndexChanged
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Picking a saved format reloads the file and replaces any mapping the user set by hand.
        ApplyFormat(Me.cboSavedFormat.Text)
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectFile.Click
        Try
            ' The dialog opens in the folder remembered from the last pick, or in the
            ' application's folder when none is stored.
            Dim pathvalue As Object = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "PathsLastSelectedCommaPath", "")

            If Len(pathvalue) > 0 Then
                OpenFileDialog1.InitialDirectory = pathvalue
            Else
                OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
            End If


            OpenFileDialog1.FileName = ""
            If Not b64 Then
                OpenFileDialog1.Filter = "Comma Del and Excel Files (*.csv,*.xls)|*.csv;*.xls|Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
            Else
                OpenFileDialog1.Filter = "Comma Del and Excel Files (*.csv,*.xls)|*.csv;*.xls|Excel Files (*.xls)|*.xls|Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
            End If


            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sExcelFileName = OpenFileDialog1.FileName
                sJbName = sExcelFileName
                ' The extension test is made on the upper-cased path, so .xls matches in any case.
                If System.IO.Path.GetExtension(sExcelFileName.ToUpper) = ".XLS" Then
                    ' StartProcess waits for the converter to exit plus 500 ms; the code then
                    ' looks for the converter's output at Automation\xl2csv.csv under RCIMROOT.
                    StartProcess(bsMisc.RCIMROOT & "\automation\rcExcelConverter.exe", sExcelFileName)
                    Dim oSW As New Stopwatch
                    Dim bFileFound As Boolean = False
                    oSW.Start()
                    ' The first loop pumps messages for 500 ms. The second polls for the CSV until
                    ' 1500 ms have passed in total, giving up to about one second of polling.
                    While oSW.ElapsedMilliseconds < 500
                        Application.DoEvents()
                    End While
                    While oSW.ElapsedMilliseconds < 1500 And bFileFound = False
                        If My.Computer.FileSystem.FileExists(bsMisc.RCIMROOT & "\Automation\xl2csv.csv") Then
                            bFileFound = True
                            sExcelFileName = bsMisc.RCIMROOT & "\Automation\xl2csv.csv"
                        End If
                        Application.DoEvents()
                    End While
                    If bFileFound Then
                        oSW.Stop()
                    Else
                        ' Without the CSV the pick is abandoned: sExcelFileName still holds the
                        ' .xls path, and the controls stay as they were.
                        MsgBox("File not found")
                        Exit Sub
                    End If
                End If



                ' For a converted spreadsheet, sExcelFileName now names the CSV in the Automation
                ' folder, so that folder is remembered instead of the spreadsheet's.
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "PathsLastSelectedCommaPath", GetPath(sExcelFileName))
                ImportExcelSpreadsheet(sExcelFileName)


                StatusBar1.Items(1).Text = "Data File: " & sExcelFileName
                ' The header, format, refresh and import controls become usable only after a file
                ' has been read.
                txtHeaderRows.Enabled = True
                cboSavedFormat.Enabled = True
                btnDeleteFormat.Enabled = True
                btnRefresh.Enabled = True
                btnImport.Enabled = True
                btnSaveFormat.Enabled = True

            End If
        Catch ex As Exception
            MsgBox("Error occurred in " & System.Reflection.MethodBase.GetCurrentMethod.Name & ". Error message is: " & ex.Message)
        End Try
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ProcessImportedData(False, "")
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Turns every data row of the grid into one DataItems row plus its VarItems rows, reports
    ''' missing parts and failed variables, then closes the form and leaves the results in ds. When
    ''' commandline is True, a blank job name is taken from psFileName instead of sJbName.
    ''' </summary>
    Public Sub ProcessImportedData(ByVal commandline As Boolean, ByVal psFileName As String, Optional ByRef TemplateData As rc_wcf_RemoteCommAPI.clsGlobalStructures.TemplatePartdata = Nothing)
        ''Process data in the grid
        ' Every field column starts at the last grid column. A field the user did not map
        ' therefore reads from a column that stays empty unless a line had 300 fields, and it
        ' comes back as an unset cell.
        Dim PartNameColumn As Integer = dg.Columns.Count - 1
        Dim MaterialColumn As Integer = dg.Columns.Count - 1
        Dim QuantityColumn As Integer = dg.Columns.Count - 1
        Dim xDimColumn As Integer = dg.Columns.Count - 1
        Dim yDimColumn As Integer = dg.Columns.Count - 1
        Dim zDimColumn As Integer = dg.Columns.Count - 1
        Dim IgnorePanelColumn As Integer = dg.Columns.Count - 1
        Dim BacksideColumn As Integer = dg.Columns.Count - 1
        Dim DescriptionColumn As Integer = dg.Columns.Count - 1
        Dim LabelInfo1Column As Integer = dg.Columns.Count - 1
        Dim LabelInfo2Column As Integer = dg.Columns.Count - 1
        Dim LabelInfo3Column As Integer = dg.Columns.Count - 1
        Dim LabelInfo4Column As Integer = dg.Columns.Count - 1
        Dim RotatePartColumn As Integer = dg.Columns.Count - 1
        Dim KnowledgeDrawingColumn As Integer = dg.Columns.Count - 1
        Dim DOITFileColumn As Integer = dg.Columns.Count - 1
        Dim PostProcessorColumn As Integer = dg.Columns.Count - 1
        Dim PrintNestsColumn As Integer = dg.Columns.Count - 1
        Dim PrintSinglePartsColumn As Integer = dg.Columns.Count - 1
        Dim JobNameColumn As Integer = dg.Columns.Count - 1
        Dim LabelInfo5Column As Integer = dg.Columns.Count - 1
        Dim LabelInfo6Column As Integer = dg.Columns.Count - 1
        Dim LabelInfo7Column As Integer = dg.Columns.Count - 1
        Dim LabelInfo8Column As Integer = dg.Columns.Count - 1
        Dim FillerQtyColumn As Integer = dg.Columns.Count - 1
        Dim RotateAngleColumn As Integer = dg.Columns.Count - 1
        Dim StartPointLongestSideColumn As Integer = dg.Columns.Count - 1
        Dim NestRotationColumn As Integer = dg.Columns.Count - 1
        Dim MirrorColumn As Integer = dg.Columns.Count - 1
        Dim MirrorTypeColumn As Integer = dg.Columns.Count - 1
        Dim VeneerNameColumn As Integer = dg.Columns.Count - 1
        Dim VeneerLocationPointColumn As Integer = dg.Columns.Count - 1
        Dim VeneerNormalVectorColumn As Integer = dg.Columns.Count - 1
        Dim VeneerRotColumn As Integer = dg.Columns.Count - 1
        Dim PackingDirectionColumn As Integer = dg.Columns.Count - 1
        Dim NestingStartColumn As Integer = dg.Columns.Count - 1
        Dim SheetOriginColumn As Integer = dg.Columns.Count - 1
        Dim NCCodeExtensionColumn As Integer = dg.Columns.Count - 1
        Dim sPartName As String
        Dim sPartMat As String
        Dim sXDim As String
        Dim sYDim As String
        Dim sZDim As String
        Dim sQty As String
        Dim sIgnPanel As String
        Dim sBack As String
        Dim sDesc As String
        Dim sLab1 As String
        Dim sLab2 As String
        Dim sLab3 As String
        Dim sLab4 As String
        Dim sRotPart As String
        Dim sKnowDraw As String
        Dim sDOIT As String
        Dim sPostProc As String
        Dim sPrintNests As String
        Dim sPrintSingle As String
        Dim sJobName As String
        Dim sLab5 As String
        Dim sLab6 As String
        Dim sLab7 As String
        Dim sLab8 As String
        Dim sVarName As String
        Dim sVarValue As String
        Dim sPartGUID As String
        Dim sPartType As String
        ' Reassigned for every part; 90 is used whenever a row's Rotate Angle cell is empty.
        Dim nRotAngleDefault As Integer = 90

        ' A failed check shows the message and leaves the form open, so the mapping can be
        ' corrected and the import run again.
        If ValidateData() = False Then
            MsgBox("Part Name, Part Material and Quantity are required import fields.  Please ensure that you have defined all three in your import structure.", MsgBoxStyle.Critical, "Missing Required Fields")
            Exit Sub
        End If
        Dim nCounter As Short
        nCounter = dg.Columns.Count

        ' Row 0 of the grid is the mapping row. nCounter runs one above the grid index, so
        ' nCounter - 1 = 1 is the first data row read.
        nCounter = 2 ''Start at the second row in the grid, first row is the headers from the spreadsheet file
        ProgressBar1.Visible = True
        ' The bar advances once per grid row, including rows skipped for a blank part name.
        ProgressBar1.Maximum = dg.RowCount + 1
        ProgressBar1.Value = 0
        Dim nFillerQty As Integer
        Dim nJobPrintNest As Short
        Dim nJobPrintSingle As Short
        Dim nPackingDirection As Integer
        Dim sNestingStart As String
        Dim nSheetOrgin As Integer
        Dim sNCCodeExtension As String

        Dim bStartPointLongestSide As Boolean
        Dim sNestRotation As String
        Dim sMirror As String
        Dim sMirrorType As String
        Dim sClusterName As String
        Dim sClusterLocationPoint As String
        Dim sClusterNormalVector As String
        Dim sClusterRotation As String


        ' MissingFiles gets one entry per grid row plus one, and its index is reset. After the row
        ' loop, the entries are read from index 0 up to the first empty one.
        ReDim bsMisc.MissingFiles(dg.RowCount)
        bsMisc.intArrayIndex = 0
        Dim nColCounter As Integer
        ' Columns are read left to right, so when two columns carry the same caption the rightmost
        ' one wins. Variable columns are left to the per-row passes further down.
        For nColCounter = 0 To dg.ColumnCount - 1
            Select Case dg.Item(nColCounter, 0).Value
                Case "Ignore"
                Case "Part Name"
                    PartNameColumn = nColCounter
                Case "Part Material"
                    MaterialColumn = nColCounter
                Case "Qty"
                    QuantityColumn = nColCounter
                Case "X Dim"
                    xDimColumn = nColCounter
                Case "Y Dim"
                    yDimColumn = nColCounter
                Case "Z Dim"
                    zDimColumn = nColCounter
                Case "Ignore Panel"
                    IgnorePanelColumn = nColCounter
                Case "Backside"
                    BacksideColumn = nColCounter
                Case "Description"
                    DescriptionColumn = nColCounter
                Case "Label Info 1"
                    LabelInfo1Column = nColCounter
                Case "Label Info 2"
                    LabelInfo2Column = nColCounter
                Case "Label Info 3"
                    LabelInfo3Column = nColCounter
                Case "Label Info 4"
                    LabelInfo4Column = nColCounter
                Case "Rotate Part"
                    RotatePartColumn = nColCounter
                Case "Knowledge Drawing"
                    KnowledgeDrawingColumn = nColCounter
                Case "DOIT File"
                    DOITFileColumn = nColCounter
                Case "Post Processor"
                    PostProcessorColumn = nColCounter
                Case "Print Nests"
                    PrintNestsColumn = nColCounter
                Case "Print Single Parts"
                    PrintSinglePartsColumn = nColCounter
                Case "Job Name"
                    JobNameColumn = nColCounter
                Case "Variable"
                Case "Label Info 5"
                    LabelInfo5Column = nColCounter
                Case "Label Info 6"
                    LabelInfo6Column = nColCounter
                Case "Label Info 7"
                    LabelInfo7Column = nColCounter
                Case "Label Info 8"
                    LabelInfo8Column = nColCounter
                Case "Filler Qty"
                    FillerQtyColumn = nColCounter
                Case "Rotate Angle"
                    RotateAngleColumn = nColCounter
                Case "Start Point Longest Side"
                    StartPointLongestSideColumn = nColCounter
                Case "Nest Rotation"
                    NestRotationColumn = nColCounter
                Case "Mirror"
                    MirrorColumn = nColCounter
                Case "Mirror Type"
                    MirrorTypeColumn = nColCounter
                Case "Veneer Match Name"
                    VeneerNameColumn = nColCounter
                Case "Veneer Match Location Point"
                    VeneerLocationPointColumn = nColCounter
                Case "Veneer Match Rotation"
                    VeneerRotColumn = nColCounter
                Case "Packing Direction"
                    PackingDirectionColumn = nColCounter
                Case "Nesting Start"
                    NestingStartColumn = nColCounter
                Case "Sheet Origin"
                    SheetOriginColumn = nColCounter
                Case "NCCode Extension"
                    NCCodeExtensionColumn = nColCounter
            End Select
        Next
        ' Schema for one part's variables, the same as VarItems in ds. It is built again for each
        ' part that has a name.
        Dim dtVarTable As New DataTable("VarItems")
        Dim sVarErrors As String = ""
        With dtVarTable
            .Clear()
            .Columns.Add("VarName", Type.GetType("System.String"))
            .Columns.Add("VarValue", Type.GetType("System.String"))
            .Columns.Add("PartGUID", Type.GetType("System.String"))
            .Columns.Add("VarGUID", Type.GetType("System.String"))
        End With

        ' nCounter runs from 2 to RowCount, which covers grid rows 1 to RowCount - 1.
        While nCounter <= dg.RowCount

            sPartName = bsMisc.objCommonSettings.CheckNull(dg.Item(PartNameColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
            If Len(sPartName) = 0 Then
                'skip
            Else
                sJobName = bsMisc.objCommonSettings.CheckNull(dg.Item(JobNameColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sPartMat = bsMisc.objCommonSettings.CheckNull(dg.Item(MaterialColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sXDim = bsMisc.objCommonSettings.CheckNull(dg.Item(xDimColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sYDim = bsMisc.objCommonSettings.CheckNull(dg.Item(yDimColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sZDim = bsMisc.objCommonSettings.CheckNull(dg.Item(zDimColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                ' Split always yields at least one element, so this branch is the one taken.
                ' GetQTYVar returns -99, so the quantity comes from the default job when
                ' UseDefaultQTY is set and otherwise from the Qty column. ValidateData has already
                ' required that column, so bQtyColFound is True here.
                If sVarArray.Length > 0 Then
                    Dim lQTYVar As Integer = GetQTYVar(nCounter - 1)
                    If Not UseDefaultQTY Then
                        If lQTYVar = -99 Then
                            If Not bQtyColFound Then
                                sQty = 1
                            Else
                                sQty = bsMisc.objCommonSettings.CheckNull(dg.Item(QuantityColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                            End If
                        Else
                            sQty = lQTYVar
                        End If
                    Else
                        sQty = Data.Container_DefaultJob.DefaultQty
                    End If

                Else
                    If Not bQtyColFound Then
                        sQty = 1
                    Else
                        sQty = bsMisc.objCommonSettings.CheckNull(dg.Item(QuantityColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                    End If
                End If

                sDesc = bsMisc.objCommonSettings.CheckNull(dg.Item(DescriptionColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)

                sIgnPanel = bsMisc.objCommonSettings.CheckNull(dg.Item(IgnorePanelColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sBack = bsMisc.objCommonSettings.CheckNull(dg.Item(BacksideColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sLab1 = bsMisc.objCommonSettings.CheckNull(dg.Item(LabelInfo1Column, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sLab2 = bsMisc.objCommonSettings.CheckNull(dg.Item(LabelInfo2Column, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sLab3 = bsMisc.objCommonSettings.CheckNull(dg.Item(LabelInfo3Column, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sLab4 = bsMisc.objCommonSettings.CheckNull(dg.Item(LabelInfo4Column, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sRotPart = bsMisc.objCommonSettings.CheckNull(dg.Item(RotatePartColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                ' Nothing, from an unmapped field or a short line, and DBNull both give 90. Any
                ' other text goes through CInt, and a non-numeric angle throws out of this method.
                If dg.Item(RotateAngleColumn, nCounter - 1).Value Is Nothing Then
                    nRotAngleDefault = 90
                Else
                    If IsDBNull(dg.Item(RotateAngleColumn, nCounter - 1).Value) Then
                        nRotAngleDefault = 90
                    Else
                        nRotAngleDefault = CInt(dg.Item(RotateAngleColumn, nCounter - 1).Value)
                    End If
                End If
                sKnowDraw = bsMisc.objCommonSettings.CheckNull(dg.Item(KnowledgeDrawingColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sDOIT = bsMisc.objCommonSettings.CheckNull(dg.Item(DOITFileColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sPostProc = bsMisc.objCommonSettings.CheckNull(dg.Item(PostProcessorColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sPrintNests = bsMisc.objCommonSettings.CheckNull(dg.Item(PrintNestsColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sPrintSingle = bsMisc.objCommonSettings.CheckNull(dg.Item(PrintSinglePartsColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sLab5 = bsMisc.objCommonSettings.CheckNull(dg.Item(LabelInfo5Column, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sLab6 = bsMisc.objCommonSettings.CheckNull(dg.Item(LabelInfo6Column, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sLab7 = bsMisc.objCommonSettings.CheckNull(dg.Item(LabelInfo7Column, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                sLab8 = bsMisc.objCommonSettings.CheckNull(dg.Item(LabelInfo8Column, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.String)
                nFillerQty = CInt(bsMisc.objCommonSettings.CheckNull(dg.Item(FillerQtyColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.Integer))
                bStartPointLongestSide = CBool(bsMisc.objCommonSettings.CheckNull(dg.Item(StartPointLongestSideColumn, nCounter - 1).Value, rc_wcf_RemoteCommAPI.clsGlobalEnums.nVarType.Integer))
                ' IIf evaluates both arguments, and these defaults apply only to Nothing, not to
                ' empty text. An unmapped Nest Rotation gives "Same as Material", Packing
                ' Direction gives 3 and Sheet Origin gives 1. A mapped cell bound for the two
                ' Integer targets must convert to a number.
                sNestRotation = IIf(dg.Item(NestRotationColumn, nCounter - 1).Value Is Nothing, "Same as Material", dg.Item(NestRotationColumn, nCounter - 1).Value)
                sMirror = IIf(dg.Item(MirrorColumn, nCounter - 1).Value Is Nothing, False, dg.Item(MirrorColumn, nCounter - 1).Value)
                sMirrorType = IIf(dg.Item(MirrorTypeColumn, nCounter - 1).Value Is Nothing, "0", dg.Item(MirrorTypeColumn, nCounter - 1).Value)
                sClusterName = IIf(dg.Item(VeneerNameColumn, nCounter - 1).Value Is Nothing, "", dg.Item(VeneerNameColumn, nCounter - 1).Value)
                sClusterLocationPoint = IIf(dg.Item(VeneerLocationPointColumn, nCounter - 1).Value Is Nothing, "", dg.Item(VeneerLocationPointColumn, nCounter - 1).Value)
                sClusterNormalVector = IIf(dg.Item(VeneerNormalVectorColumn, nCounter - 1).Value Is Nothing, "", dg.Item(VeneerNormalVectorColumn, nCounter - 1).Value)
                sClusterRotation = IIf(dg.Item(VeneerRotColumn, nCounter - 1).Value Is Nothing, "", dg.Item(VeneerRotColumn, nCounter - 1).Value)
                nPackingDirection = IIf(dg.Item(PackingDirectionColumn, nCounter - 1).Value Is Nothing, "3", dg.Item(PackingDirectionColumn, nCounter - 1).Value)
                sNestingStart = IIf(dg.Item(NestingStartColumn, nCounter - 1).Value Is Nothing, "", dg.Item(NestingStartColumn, nCounter - 1).Value)
                nSheetOrgin = IIf(dg.Item(SheetOriginColumn, nCounter - 1).Value Is Nothing, "1", dg.Item(SheetOriginColumn, nCounter - 1).Value)
                sNCCodeExtension = IIf(dg.Item(NCCodeExtensionColumn, nCounter - 1).Value Is Nothing, "", dg.Item(NCCodeExtensionColumn, nCounter - 1).Value)

                ' The print flags become three states: YES, 1 or OK (trimmed, any case) gives 1;
                ' NO or 0 gives 0; blank or any other text gives 2. So " yes " gives 1 and "maybe"
                ' gives 2.
                If Len(sPrintNests) = 0 Then
                    nJobPrintNest = 2
                Else
                    Select Case UCase(RTrim(LTrim(sPrintNests)))
                        Case "YES", "1", "OK"
                            nJobPrintNest = 1
                        Case "NO", "0"
                            nJobPrintNest = 0
                        Case Else
                            nJobPrintNest = 2
                    End Select
                End If
                If Len(sPrintSingle) = 0 Then
                    nJobPrintSingle = 2
                Else
                    Select Case UCase(RTrim(LTrim(sPrintSingle)))
                        Case "YES", "1", "OK"
                            nJobPrintSingle = 1
                        Case "NO", "0"
                            nJobPrintSingle = 0
                        Case Else
                            nJobPrintSingle = 2
                    End Select
                End If

                ' A name with no dot gets the default extension from the registry: "Door" with
                ' DefaultsDefaultExt "scn" becomes "Door.scn".
                If Not sPartName.Contains(".") Then
                    sPartName = sPartName & "." & Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "DefaultsDefaultExt", "")
                End If
                If Len(sPartName) > 0 And sPartName <> "Part Name" Then
                    sPartType = bsMisc.objCommonSettings.GetPartType(IO.Path.GetFileName(sPartName))
                    ' A name whose second and third characters are ":\" is taken as an absolute
                    ' path. Any other name is placed under the default directory for its type when
                    ' GetPartType gives SCN, DWG or DXF, so "Door.scn" becomes the SCN directory
                    ' plus "\Door.scn"; other types keep the name as given.
                    If Not Mid(sPartName, 2, 2) = ":\" Then
                        Select Case UCase(sPartType)
                            Case "SCN"
                                'Get the SCN path from the database
                                sPartName = Data.SysDef.DefaultSCNDir.Trim & "\" & sPartName
                            Case "DWG"
                                'Get the DWG path from the database
                                sPartName = Data.SysDef.DefaultDWGDir.Trim & "\" & sPartName
                            Case "DXF"
                                'Get the DXF path from the database
                                sPartName = Data.SysDef.DefaultDXFDir.Trim & "\" & sPartName
                        End Select
                    End If
                Else
                    sPartType = ""
                End If
                sPartGUID = bsMisc.objCommonSettings.ReturnGUID

                If sJobName Is Nothing Then sJobName = ""

                ' From the command line, a blank job name comes from the input file's base name.
                ' When that file is the converter's "xl2csv" output, the
                ' ImportWizardConvertedExcelFileName registry value is used instead, or "xl2csv"
                ' when it is absent.
                If commandline Then
                    If sJobName Is "" Then
                        sJobName = IO.Path.GetFileNameWithoutExtension(psFileName)
                        If sJobName.ToUpper.Trim = "xl2csv".ToUpper.Trim Then sJobName = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "ImportWizardConvertedExcelFileName", "xl2csv")

                    End If
                End If

                ' With still no job name, the name of the file picked in the dialog is used.
                If sJobName.Trim.Length = 0 Then
                    Dim sJobNameArray() As String
                    Try
                        sJobNameArray = sJbName.Split("\"c, "/"c)
                    Catch ex As Exception
                        sExcelFileName = Me.FileName
                        sJobNameArray = sJbName.Split("\"c, "/"c)
                    End Try

                    ' Only the text before the first dot is kept, so "C:\Jobs\Kitchen.v2.csv"
                    ' gives "Kitchen". When no file was picked in btnSelectFile_Click, sJbName is
                    ' still empty and the job name comes out empty.
                    Dim sFileName() As String = sJobNameArray(sJobNameArray.Length - 1).Split(".")

                    Dim bJobDoneToAllParts As Boolean

                    bJobDoneToAllParts = True

                    ' sPartGUID fills both Expansion10 and, through sKey, the PartGUID column that
                    ' VarItems rows point back to. PartType, IsAssembly and AssemblyGUID go in
                    ' empty, and each DOIT, drawing and post value goes in as primary, secondary
                    ' and job value. PartName is ByRef, so for an .mjf part AddDataItem also cuts
                    ' the caller's sPartName to the bare name.
                    AddDataItem(sPartName, sPartMat, sXDim, sYDim, sZDim, sQty, sDesc, sIgnPanel, sBack, sLab1, sLab2, sLab3, sLab4, "", "", sLab5, _
                        sLab6, sLab7, sLab8, "", "", "", sPartGUID, "", "", "", "", sDOIT, sDOIT, sKnowDraw, sKnowDraw, sPostProc, sPostProc, _
                        sRotPart, nRotAngleDefault, "", "", "", "", "", _
                        "", "", "", "", "", _
                        "", "", "", "", "", _
                        sDOIT, sKnowDraw, nJobPrintNest, nJobPrintSingle, sPostProc, sFileName(0), bJobDoneToAllParts, nFillerQty, bStartPointLongestSide, _
                        sNestRotation, sMirror, sMirrorType, sClusterName, sClusterLocationPoint, _
                        sClusterNormalVector, sClusterRotation, nPackingDirection, sNestingStart, nSheetOrgin, sNCCodeExtension, sPartGUID)

                Else
                    ' The same call as above, except that the row's own job name is used.
                    AddDataItem(sPartName, sPartMat, sXDim, sYDim, sZDim, sQty, sDesc, sIgnPanel, sBack, sLab1, sLab2, sLab3, sLab4, "", "", sLab5, _
                        sLab6, sLab7, sLab8, "", "", "", sPartGUID, "", "", "", "", sDOIT, sDOIT, sKnowDraw, sKnowDraw, sPostProc, sPostProc, _
                        sRotPart, nRotAngleDefault, "", "", "", "", "", _
                        "", "", "", "", "", _
                        "", "", "", "", "", _
                        sDOIT, sKnowDraw, nJobPrintNest, nJobPrintSingle, sPostProc, sJobName, True, nFillerQty, bStartPointLongestSide, _
                        sNestRotation, sMirror, sMirrorType, sClusterName, sClusterLocationPoint, _
                        sClusterNormalVector, sClusterRotation, nPackingDirection, sNestingStart, nSheetOrgin, sNCCodeExtension, sPartGUID)
                End If

                ''Separate table for temporary storage of the part's variables

                dtVarTable = New DataTable("VarItems")
                With dtVarTable
                    .Clear()
                    .Columns.Add("VarName", Type.GetType("System.String"))
                    .Columns.Add("VarValue", Type.GetType("System.String"))
                    .Columns.Add("PartGUID", Type.GetType("System.String"))
                    .Columns.Add("VarGUID", Type.GetType("System.String"))
                End With
                ' An SCN part's variables come from its macro file: each entry whose Field5 trims
                ' to "TAGGED" supplies a name (Field2) and a value (Field3). A read that throws is
                ' retried once on a new clsMacroFunctions; a second failure leaves this method.
                If sPartType.Trim = "SCN" Then
                    Try
                        Macros.read_a_macro_from_file(sPartName)
                    Catch ex As Exception
                        Macros = New clsMacroFunctions
                        Macros.read_a_macro_from_file(sPartName)
                    End Try
                    If Macros.SCNs.Count > 0 Then
                        For Each oScn As Object In Macros.SCNs
                            If oScn.Field5.trim = "TAGGED" Then
                                Dim row1 As DataRow
                                row1 = dtVarTable.NewRow

                                row1("VarName") = oScn.Field2
                                row1("VarValue") = oScn.Field3
                                row1("PartGUID") = sPartGUID
                                row1("VarGUID") = ""

                                dtVarTable.Rows.Add(row1)
                            End If
                        Next
                    End If
                    ' A new reader for the next part, so SCNs from this file are not carried over.
                    Macros = Nothing
                    Macros = New clsMacroFunctions
                ElseIf sPartType.Trim = "MJF" Then
                    ' An MJF part's variables come only from the grid's Variable columns, each
                    ' holding "name=value".
                    For x As Short = dg.ColumnCount - 1 To 0 Step -1
                        If dg.Item(x, 0).Value = "Variable" Then
                            If Not IsDBNull(dg.Item(x, nCounter - 1).Value) Then
                                sVarName = GetVarNameFromGrid(dg.Item(x, nCounter - 1).Value)
                                sVarValue = GetVarValueFromGrid(dg.Item(x, nCounter - 1).Value)
                                If Len(sVarName) > 0 Then
                                    Dim row1 As DataRow
                                    With dtVarTable

                                        row1 = .NewRow
                                        row1("VarName") = sVarName
                                        row1("VarValue") = sVarValue
                                        row1("PartGUID") = sPartGUID
                                        row1("VarGUID") = ""

                                        .Rows.Add(row1)
                                    End With

                                End If
                            End If
                        End If
                    Next
                End If
                ''Override variable values with those found in the grid
                For x As Short = dg.ColumnCount - 1 To 0 Step -1
                    ' Only names already in dtVarTable are updated. For an SCN part, a grid value
                    ' replaces the tagged value of the same name, and a grid variable the file
                    ' lacks is dropped. For an MJF part it rewrites the values just read, and for
                    ' other types there are no rows to update.
                    If dg.Item(x, 0).Value = "Variable" Then
                        If Not IsDBNull(dg.Item(x, nCounter - 1).Value) Then
                            sVarName = GetVarNameFromGrid(dg.Item(x, nCounter - 1).Value)
                            sVarValue = GetVarValueFromGrid(dg.Item(x, nCounter - 1).Value)
                            If Len(sVarName) > 0 Then
                                For y As Integer = 0 To dtVarTable.Rows.Count - 1
                                    ' The stored name is trimmed and GetVarNameFromGrid trims the
                                    ' grid name; the comparison is case-sensitive.
                                    If dtVarTable.Rows(y).Item("VarName").trim = sVarName Then
                                        dtVarTable.Rows(y).Item("VarValue") = sVarValue
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next
            End If

            ' This copy runs for every grid row, including rows skipped for a blank part name. A variable
            ' that fails is reported after the import; the part's other variables are still copied.
            Try
                For x As Integer = 0 To dtVarTable.Rows.Count - 1
                    Try
                        Dim sItemVarName As String = dtVarTable.Rows(x).Item("VarName")
                        Dim sItemVarValue As String = dtVarTable.Rows(x).Item("VarValue")
                        ' Adds the variable to VarItems in ds with the part's GUID; VarGUID is
                        ' left empty.
                        AddVarItem(sItemVarName, sItemVarValue, dtVarTable.Rows(x).Item("PartGUID"))
                    Catch ex As Exception
                        sVarErrors &= vbNewLine & sPartName & ": " & dtVarTable.Rows(x).Item("VarName").ToString & " - " & ex.Message
                    End Try
                Next
            Catch ex As Exception

            End Try

            nCounter = nCounter + 1
            ProgressBar1.Value = ProgressBar1.Value + 1
            Application.DoEvents()
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
        End While
        Dim sMissingFiles As String
        sMissingFiles = ""
        nColCounter = 0
        ' Unset entries are Nothing, which VB compares as equal to "", so the walk stops at the
        ' first unused slot. For each name, only the last DataItems row whose PartName matches
        ' exactly is deleted.
        While bsMisc.MissingFiles(nColCounter) <> ""
            sMissingFiles = sMissingFiles & vbNewLine & bsMisc.MissingFiles(nColCounter)
            For y As Integer = ds.Tables("DataItems").Rows.Count - 1 To 0 Step -1
                If bsMisc.MissingFiles(nColCounter) = ds.Tables("DataItems").Rows(y).Item("PartName") Then
                    ds.Tables("DataItems").Rows(y).Delete()
                    Exit For
                End If
            Next
            nColCounter = nColCounter + 1
        End While
        If sMissingFiles <> "" Then
            MsgBox("The following parts in the imported data file do not exist:" & vbNewLine & sMissingFiles & vbNewLine & vbNewLine & "Therefore, they have been excluded from the job.", MsgBoxStyle.Information, "Router-SELTEVIA Automation")
        End If
        If sVarErrors <> "" Then
            MsgBox("The following part variables could not be imported:" & vbNewLine & sVarErrors, MsgBoxStyle.Exclamation, "Router-SELTEVIA Automation")
        End If
        Windows.Forms.Cursor.Current = Cursors.Default
        ' Closes even after the messages above; the imported rows stay in the public ds.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Nothing gives False. Otherwise the result comes from a case-insensitive comparison with
    ''' sVarArray(0), since Exit For ends the loop after its first pass.
    ''' </summary>
    Private Function CompareVars(ByVal psVarname) As Boolean
        If psVarname Is Nothing Then
            CompareVars = False
        Else
            For lCounter As Integer = 0 To UBound(sVarArray)
                If sVarArray(lCounter).ToUpper = psVarname.ToString.ToUpper Then
                    CompareVars = True
                Else
                    CompareVars = False
                End If
                Exit For
            Next
        End If

    End Function
    Private Function GetQTYVar(ByVal psRowCount As Integer) As Integer
        ' -99 is the value ProcessImportedData reads as no quantity variable, which makes it use
        ' the Qty column or the default quantity.
        GetQTYVar = -99
        Exit Function

    End Function

    ''' <summary>
    ''' Appends one DataItems row from its arguments in the table's column order, with PartGUID
    ''' taken from sKey. Most parameters are ByRef, so changes made here, such as the .mjf handling,
    ''' reach the caller's variables.
    ''' </summary>
    Private Sub AddDataItem( _
        ByRef PartName As String, _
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
                    ByVal PackingDirection As Integer, _
                    ByVal NestingStart As String, _
                    ByVal SheetOrigin As Integer, _
                    ByVal NCCodeExtension As String, _
                    Optional ByRef sKey As String = "")


        ''add a row that corresponds to the passed information
        If System.IO.Path.GetExtension(PartName).ToLower = ".mjf" Then
            ' An .mjf part is stored by its bare name as an assembly; the extension test ignores
            ' case. Its AssemblyGUID is the JobGUID Data returns for the folder GUID in the
            ' ImportWizardFolderGUID registry value and the part name.
            PartName = System.IO.Path.GetFileNameWithoutExtension(PartName)
            IsAssembly = "1"
            AssemblyGUID = Me.Data.GetjobGUIDFromFolderGUID(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "ImportWizardFolderGUID", ""), PartName).JobGUID

        End If

        Dim row As DataRow

        row = ds.Tables("DataItems").NewRow
        ' Any failure while filling or adding the row shows a message and drops this part, while
        ' ProcessImportedData still copies its variables under the same GUID.
        Try
            row("PartName") = PartName
            row("PartMaterial") = PartMaterial
            row("XDim") = XDim
            row("YDim") = YDim
            row("ZDim") = ZDim
            row("Qty") = Qty
            row("Description") = Description
            row("IgnorePanel") = IgnorePanel
            row("Backside") = Backside
            row("LabelInfo1") = LabelInfo1
            row("LabelInfo2") = LabelInfo2
            row("LabelInfo3") = LabelInfo3
            row("LabelInfo4") = LabelInfo4
            row("CabvisOrCbware") = CabvisOrCbware
            row("ManualOrgin") = ManualOrgin
            row("LabelInfo5") = LabelInfo5
            row("LabelInfo6") = LabelInfo6
            row("LabelInfo7") = LabelInfo7
            row("LabelInfo8") = LabelInfo8
            row("Expansion7") = Expansion7
            row("Expansion8") = Expansion8
            row("Expansion9") = Expansion9
            row("Expansion10") = Expansion10
            row("NumberOfVars") = NumberOfVars
            row("PartType") = PartType
            row("IsAssembly") = bsMisc.objCommonSettings.CheckBooleanNull(IsAssembly)
            row("AssemblyGUID") = AssemblyGUID
            row("DOITFilePrimary") = DOITFilePrimary
            row("DOITFileSecondary") = DOITFileSecondary
            row("KnowDrawPrim") = KnowDrawPrim
            row("KnowDrawSec") = KnowDrawSec
            row("PostPrim") = PostPrim
            row("PostSec") = PostSec
            row("RotatePart") = RotatePart
            row("RotateAngle") = RotateAngle
            row("PassedPartName") = PassedPartName
            row("PartNum") = PartNum
            row("OrginX") = OrginX
            row("OrginY") = OrginY
            row("OrginZ") = OrginZ
            row("UseSecKnow") = UseSecKnow
            row("UseSecPost") = UseSecPost
            row("UseSecDOIT") = UseSecDOIT
            row("InheritJobKnw") = InheritJobKnw
            row("StartPointLong") = StartPointLong
            row("InheritLabelData") = InheritLabelData
            row("CNCFileNameComponent") = CNCFileNameComponent
            row("InheritPrimDOIT") = InheritPrimDOIT
            row("InheritPrimKnow") = InheritPrimKnow
            row("InheritPrimPost") = InheritPrimPost
            row("JobDOITFile") = JobDOITFile
            row("JobKNOWFile") = JobKNOWFile
            row("JobPrintNest") = JobPrintNests
            row("JobPrintSingle") = JobPrintSingle
            row("JobPostProcessor") = JobPostProcessor
            row("JobName") = JobName
            row("ShapeDone") = ShapeDone
            row("PartGUID") = sKey
            row("FillerQty") = FillerQty
            row("StartPointLongestSide") = StartPointLongestSide
            row("NestRotation") = NestRotation
            row("Mirror") = Mirror
            row("MirrorType") = MirrorType
            row("ClusterName") = ClusterName
            row("ClusterLocationPoint") = ClusterLocationPoint
            row("ClusterNormalVector") = ClusterNormalVector
            row("ClusterRotation") = ClusterRotation
            row("PackingDirection") = PackingDirection
            row("NestingStart") = NestingStart
            row("SheetOrgin") = SheetOrigin
            row("NCCodeExtension") = NCCodeExtension
            ' Records which material option the form shows, the same for every row of the import.
            row("MaterialFormat") = optMatDesc.Checked

            ds.Tables("DataItems").Rows.Add(row)
        Catch ex As Exception
            MsgBox("Failure in AddDataItem")
        End Try
    End Sub
    ''' <summary>
    ''' Has no error handling of its own; an exception reaches ProcessImportedData's per-variable
    ''' catch, which records it in the report.
    ''' </summary>
    Private Sub AddVarItem( _
                    ByRef VarName As String, _
                    ByRef VarValue As String, _
                    ByRef PartGUID As String, _
                    Optional ByRef sKey As String = "")
        ''add a row that corresponds to the passed information
        Dim row As DataRow
        row = ds.Tables("VarItems").NewRow
        row("VarName") = VarName
        row("VarValue") = VarValue
        row("PartGUID") = PartGUID
        row("VarGUID") = sKey

        ds.Tables("VarItems").Rows.Add(row)
    End Sub
    Private Sub cboWorkSheets_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mbLoadingData Then Exit Sub
        ImportExcelSpreadsheet(sExcelFileName)
        Exit Sub

    End Sub
    ''' <summary>
    ''' Returns txt unchanged, whatever cntrl and intLangId are.
    ''' </summary>
    Private Function GetText(ByVal cntrl As String, ByVal txt As String, ByVal intLangId As Integer) As String
        Dim sTemp As String
        sTemp = txt
        GetText = sTemp
        Exit Function

    End Function
    ''' <summary>
    ''' Reads the file in two passes: the first sizes the grid and counts lines, the second fills
    ''' the grid. Fields are split on every comma, so a quoted field that holds a comma becomes two
    ''' pieces. Quotes are stripped only from a piece that starts and ends with one.
    ''' </summary>
    Sub ImportExcelSpreadsheet(ByRef ImportFile As String)
        Try
            ''Open file for reading
            If dg.Columns.Count = 0 Then
                ' An empty grid first gets its 300 mapping columns, because the width and
                ' visibility loops below index up to column 298.
                Me.LoadCombos()
            End If
            Dim x As Short
            For x = 298 To 0 Step -1
                dg.Columns(x).Width = 90
            Next
            Dim sr As New System.IO.StreamReader(ImportFile)
            Dim sSourceLine As String = ""
            Dim arSourceElements() As String
            Dim nNumOfElements As Short
            Dim nCounter As Short
            Dim nRowCounter As Short
            With sr
                Dim x2 As Integer
                ' Reading the header count plus one lines leaves sSourceLine on the first data
                ' line; with one header row that is the file's second line. Its field count sets
                ' how many columns stay visible. An empty file leaves sSourceLine as Nothing, and
                ' the Split fails into the catch.
                For x2 = Me.txtHeaderRows.Text + 1 To 1 Step -1
                    sSourceLine = sr.ReadLine
                Next
                arSourceElements = sSourceLine.Split(",")
                nNumOfElements = arSourceElements.Length

                ' For an n-field line, columns n + 1 up to 298 are hidden, leaving Field1 to
                ' Field(n+1) and Field300 visible. Nothing here shows a column again; only
                ' ReInitGrid recreates them visible.
                For nCounter = 298 To nNumOfElements + 1 Step -1
                    dg.Columns(nCounter).Visible = False
                Next
                nCounter = 1
                nRowCounter = 1
                ' Starting at 1 counts the data line already read, so nRowCounter ends equal to
                ' the number of data lines, which is the progress bar's maximum.
                While Not .EndOfStream
                    nRowCounter = nRowCounter + 1
                    .ReadLine()
                End While
                .Close()
            End With

            sr = New System.IO.StreamReader(ImportFile)
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = nRowCounter
            ProgressBar1.Value = 0
            ProgressBar1.Visible = True
            StatusBar1.Items(0).AutoSize = True
            StatusBar1.Items(1).AutoSize = True
            StatusBar1.Items(0).Text = "Status: Populating Grid with Data. Please wait."
            Dim sPart As String

            ' The second reader skips the header rows only, so the first data line is read again.
            For nHeaderLine As Integer = 0 To Me.txtHeaderRows.Text - 1
                sr.ReadLine()
            Next
            ' x is the grid row for the current line. It matches the row just added only when the
            ' grid starts with the mapping row alone, as it does after ReInitGrid.
            x = 1
            While Not sr.EndOfStream
                sSourceLine = sr.ReadLine()
                arSourceElements = sSourceLine.Split(",")
                ProgressBar1.Value = ProgressBar1.Value + 1
                dg.Rows.Add()
                ' IsDBNull is never true for a piece of a split string. The quote test turns a
                ' field written as "Door" in quotes into Door.
                sPart = CStr(IIf(IsDBNull(arSourceElements(0)) = True, "", arSourceElements(0)))
                If Mid(sPart, 1, 1) = Chr(34) AndAlso Mid(sPart, Len(sPart), 1) = Chr(34) Then sPart = Mid(sPart, 2, sPart.Length - 2)
                dg.Item(0, x).Value = sPart
                nCounter = 1
                nNumOfElements = arSourceElements.Length
                Dim sElement As String
                ' A line with more than 300 fields runs past the last column. The exception ends
                ' the load through the catch below, and the rows read so far stay in the grid.
                While nCounter <= nNumOfElements - 1
                    sElement = CStr(IIf(IsDBNull(arSourceElements(nCounter)) = True, "", arSourceElements(nCounter)))
                    If Mid(sElement, 1, 1) = Chr(34) AndAlso Mid(sElement, sElement.Length, 1) = Chr(34) Then sElement = Mid(sElement, 2, sElement.Length - 2)
                    dg.Item(nCounter, x).Value = sElement
                    nCounter = nCounter + 1
                End While
                x = x + 1
            End While
            sr.Close()
            ProgressBar1.Value = 0
            StatusBar1.Items(0).Text = "Status: Idle"
            sr = Nothing

            Exit Sub
        Catch ex As Exception
            MsgBox("Error occurred in " & System.Reflection.MethodBase.GetCurrentMethod.Name & ". Error message is: " & ex.Message)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim frmVarQty As New x_frmVarQTY
        frmVarQty.ShowDialog()
        ' Reads the quantity-variable list again, so any change to ImportWizardQTYVARS made while
        ' the dialog was open takes effect.
        Me.LoadVarArray()
    End Sub
    ''' <summary>
    ''' Blocks the calling thread until the started program exits, then waits another 500 ms and
    ''' returns True. A start failure shows the program and its arguments and returns False. The
    ''' Process object is disposed either way.
    ''' </summary>
    Function StartProcess(ByVal sProcName As String, ByVal sArgList As String) As Boolean
        Dim PInfo As ProcessStartInfo
        Dim p As Process = New Process
        Try
            PInfo = New ProcessStartInfo(sProcName, sArgList)
            p.StartInfo = PInfo
            p.Start()

            p.WaitForExit()
            Threading.Thread.Sleep(500)
            Application.DoEvents()
            StartProcess = True
        Catch ex As Exception
            MsgBox("StartProcess failed with the following error: " & sProcName & " failed with: " & ex.Message & vbNewLine & vbNewLine & "Parameters passed are " & sProcName & " and " & sArgList)
            StartProcess = False
        Finally
            p.Dispose()
        End Try
    End Function

    Private Sub txtHeaderRows_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHeaderRows.TextChanged
    End Sub

    Private Sub SaveFormatAsDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Stores only the format's name as the wizard's default; the spec itself stays in Data's
        ' list.
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "ImportWizardSavedFormat", Me.cboSavedFormat.Text)
        MsgBox("This format has been saved as the default format for the standard CSV/xls import wizard.", MsgBoxStyle.Information, "Format Save")
        Exit Sub
    End Sub
End Class
