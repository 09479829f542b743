' Loads a comma-separated data file into the dg grid and then turns each grid row into an import
' record, building the part file path from a base folder plus the row's first two columns.
' Per-user settings live under one HKEY_CURRENT_USER key: the last folder and file locations, a
' default extension, nine column captions and four label layouts. Selecting a file fills the grid
' at once and only then enables btnImport, whose handler reads the grid row by row. For rows whose
' part type is SCN, the part's macro file is read and each variable marked TAGGED is stored
' against the same GUID as the row's record. The two label dialogs are fed from, and read back
' through, the same registry values.
Imports System.IO
Imports Microsoft.Win32

Public Class frmMain
'--- Variables ----------------------------------------------

    Public DataCollection As rcIWDataCollection.clsDataCollection
    Public Data As rcNewDataLayer.clsInterface

    Private SCN As clsSCNs
    ''' <summary>
    ''' Reads macro files for SCN rows in btnImport_Click; it is created in frmMain_Load and
    ''' replaced after each SCN row, so every such row walks a fresh object's SCNs list.
    ''' </summary>
    Private Macros As clsMacroFunctions

    'set from Reg settings
    Public sFolderNameCaption As String
    ''' <summary>
    ''' These captions and sFolderNameCaption above are filled by RetrieveRegSettings and are
    ''' prefixed to the matching grid value when GetLabelContent builds a label.
    ''' </summary>
    Public sDXFFileNameCaption As String
    Public sQuantityCaption As String
    Public sMatCodeCaption As String
    Public sCustomerNameCaption As String
    Public sActOrderQtyCaption As String
    Public sExpShipDateCaption As String
    Public sPONumberCaption As String
    Public sQtyInStockCaption As String

    Private sExcelFileName As String

    ''' <summary>
    ''' Label layouts read from the registry, each a string of digits 1 to 9 that picks grid columns
    ''' in order, for example "31" puts quantity before folder name; any other character is ignored.
    ''' </summary>
    Public sLabel1 As String
    Public sLabel2 As String
    Public sLabel3 As String
    Public sLabel4 As String

    Public DefaultExt As String
    Public DefaultPath As String

    ''' <summary>
    ''' One captions dialog lives as long as this form and is reused by every btnConfigCaptions
    ''' click; a form shown with ShowDialog is hidden rather than disposed when it closes, so it is
    ''' disposed in frmMain_FormClosing.
    ''' </summary>
    Dim newFrmLabelCaptions As New frmLabelCaptions

    ''' <summary>
    ''' Shared helper supplying StripExt, GetPartType and ReturnGUID to btnImport_Click.
    ''' </summary>
    Dim objCommonSettings As New rc_wcf_RemoteCommAPI.clsSettings

    ''' <summary>
    ''' Lets the user pick the base folder that btnImport_Click prefixes to every row's path,
    ''' starting from the folder chosen last time.
    ''' </summary>
    Private Sub btnBrowseFolder_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowseFolder.Click

        Dim lastPath As String
        Dim fold As FolderBrowserDialog
        fold = FolderBrowserDialog1

        lastPath = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", _
        "RenlaRel1LastSelectedPath", "")

        ' A blank setting or a folder that no longer exists both fall back to the root of drive C,
        ' so the dialog never opens on a missing path.
        If lastPath.Trim.Length > 0 Then
            If My.Computer.FileSystem.DirectoryExists(lastPath) Then
                fold.SelectedPath = lastPath
            Else
                fold.SelectedPath = "C:\"
            End If
        Else
            fold.SelectedPath = "C:\"
        End If

        ' The base folder is saved only when the user confirms, so cancelling keeps both the text
        ' box and the registry value unchanged.
        If fold.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtDefaultPath.Text = fold.SelectedPath
            '=========================================================================================
            ' Save Value to Registry
            '=========================================================================================
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", _
            "RenlaRel1LastSelectedPath", txtDefaultPath.Text)
        End If

        fold = Nothing

    End Sub

    ''' <summary>
    ''' Picks the data file, remembers its folder for next time, loads it into the grid and enables
    ''' btnImport.
    ''' </summary>
    Private Sub btnSelectFile_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectFile.Click

        Dim lastPath As Object
        Dim dlgOpenFile As OpenFileDialog

        lastPath = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", _
        "PathsLastSelectedCommaPath", "")

        dlgOpenFile = OpenFileDialog1

        ' lastPath is an Object because Registry.GetValue returns one; Len gives 0 for Nothing as
        ' well as for an empty string, so both fall back to drive C.
        If Len(lastPath) > 0 Then
            dlgOpenFile.InitialDirectory = CType(lastPath, String)
        Else
            dlgOpenFile.InitialDirectory = "C:\"
        End If

        dlgOpenFile.Filter = "Data Files (*.txt)|*.txt|All Files (*.*)|*.*"

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Only the directory is saved, as the starting folder for the next file dialog, not
            ' the file name itself.
            sExcelFileName = dlgOpenFile.FileName
            '=========================================================================================
            ' Save Value to Registry
            '=========================================================================================
            Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", _
            "PathsLastSelectedCommaPath", Path.GetDirectoryName(dlgOpenFile.FileName))
            ' The grid is filled before btnImport is enabled, so btnImport_Click always has rows
            ' to read once the button is usable.
            ImportExcelSpreadsheet(dlgOpenFile.FileName)
            txtDataLocation.Text = dlgOpenFile.FileName
            btnImport.Enabled = True
        End If

        dlgOpenFile = Nothing

    End Sub

    ''' <summary>
    ''' Reads the file twice: the first pass counts lines for the progress bar, the second splits
    ''' each line on commas and writes the fields into a new grid row. The file needs at least one
    ''' line, because the first ReadLine result is split without a check.
    ''' </summary>
    Sub ImportExcelSpreadsheet(ByRef ImportFile As String)

        Dim RenlaRelFileReader As StreamReader
        Dim RenlaRelReader As StreamReader
        Dim nCounter As Int16
        Dim sFields() As String
        Dim i, ColumnMax, RowMax As Int16

        RenlaRelFileReader = New StreamReader(ImportFile)
        RenlaRelReader = RenlaRelFileReader

        ' discover how many columns we will be dealing with so we don't need a REDIM
        sFields = RenlaRelFileReader.ReadLine.Split(New Char() {","c})
        ColumnMax = CType(sFields.Length, Int16)

        ' grab the number of records (virtual rows) to process
        i = 1
        ' RowMax starts at 1 to count the line already read above; each further line adds one, so
        ' a three-line file ends with RowMax = 3.
        RowMax = 1

        ' get total rows for status bar
        Do While RenlaRelReader.EndOfStream = False
            ' The counters are Int16, so a file with more than 32767 lines overflows here.
            RowMax = CType(RowMax + 1, Int16)
            RenlaRelReader.ReadLine()
        Loop
        RenlaRelReader.Close()
        RenlaRelReader = Nothing

        ' Reading starts again at the top, because the first line is data too and becomes the
        ' first grid row.
        RenlaRelFileReader = New StreamReader(ImportFile)
        RenlaRelReader = RenlaRelFileReader
        ProgressBar1.Minimum = 0
        ' Maximum equals the line count and Value rises by one per line, so the bar fills exactly
        ' when the last row is added.
        ProgressBar1.Maximum = CType(RowMax, Integer)
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True

        ' Every line, the last included, becomes a grid row.
        For nCounter = 0 To CType(RowMax - 1, Int16)
            sFields = RenlaRelFileReader.ReadLine.Split(New Char() {","c})
            ProgressBar1.Value = ProgressBar1.Value + 1
            ' Cells are then addressed as row nCounter, which matches the row just added only
            ' while dg held no rows before this import.
            dg.Rows.Add()

            ' Fields are Strings, so the stored value is the field with every double quote
            ' removed; for example "A1" with quotes becomes A1. Commas inside quotes still split
            ' the field.
            dg.Rows.Item(CType(nCounter, Integer)).Cells(0).Value = IIf(IsDBNull(sFields(0)), "", sFields(0).Replace("""", ""))

            ' Column count is taken per line, so a short line leaves its trailing cells empty; a
            ' line needs no more fields than the nine columns FormatDG creates.
            ColumnMax = CType(sFields.Length, Int16)
            For i = 1 To CType(ColumnMax - 1, Int16)
                dg.Rows.Item(CType(nCounter, Integer)).Cells(CType(i, Integer)).Value = IIf(IsDBNull(sFields(i)), "", sFields(i).Replace("""", ""))
            Next

        Next

        RenlaRelReader.Close()
        ProgressBar1.Value = 0
        ProgressBar1.Visible = False

        RenlaRelReader = Nothing

    End Sub

    ''' <summary>
    ''' Walks every grid row, builds the part's full path, collects quantity, material code and four
    ''' label strings, and adds one record per row to DataCollection under a new GUID. For SCN parts
    ''' it also stores the macro's tagged variables against that GUID. The form closes once every
    ''' row is done.
    ''' </summary>
    Private Sub btnImport_Click(sender As System.Object, e As System.EventArgs) Handles btnImport.Click

        ProgressBar1.Visible = True

        'open file in dg
        'cycle through each line to add
        Dim nCounter As Integer
        Dim strFilePathAndFileName As String
        Dim cbd, ssst, rev, fqty As String
        Dim GUID As String
        Dim UnlockKey As String
        Dim DirectCutYorN, yn As String
        Dim folderpath As String
        Dim dxffilename As String
        Dim lbl1, lbl2, lbl3, lbl4, pt As String
        Dim TaggedGUID As String

        Dim sCurrentExcelFileName As String

        ' The data file's name, without its directory, is passed through StripExt, and the result
        ' goes into every record of this batch.
        sCurrentExcelFileName = Path.GetFileName(Me.txtDataLocation.Text)
        sCurrentExcelFileName = objCommonSettings.StripExt(sCurrentExcelFileName)

        nCounter = dg.RowCount
        ' nCounter is 1-based; every grid lookup below and in GetLabelContent subtracts 1 to reach
        ' the row index.
        nCounter = 1

        ProgressBar1.Visible = True
        ' Maximum is one above the number of steps the loop takes, so the bar stops just short of
        ' full before it is hidden.
        ProgressBar1.Maximum = dg.RowCount + 1

        Do While nCounter <= dg.RowCount

            ' Base folder, column 0 and column 1 are joined with backslashes; for example base
            ' C:\Parts with F1 and panel gives C:\Parts\F1\panel.
            strFilePathAndFileName = txtDefaultPath.Text & "\" & dg.Item(0, nCounter - 1).Value & "\" & dg.Item(1, nCounter - 1).Value

            ' Mid is 1-based, so this tests the fourth character from the end. In panel.dxf that
            ' character is the dot, so the name is kept as it is. In panel it is the a, so a dot
            ' and the registry default extension are appended. A name with an extension other than
            ' three letters also gets the default appended.
            If Not Mid(strFilePathAndFileName, Len(strFilePathAndFileName) - 3, 1) = "." Then
                strFilePathAndFileName = strFilePathAndFileName & "." & Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", _
                "DefaultsDefaultExt", "")
            End If

            ' Quantity comes from column 2 and material code from column 3, in the column order
            ' set by FormatDG.
            fqty = dg.Item(2, nCounter - 1).Value
            cbd = dg.Item(3, nCounter - 1).Value

            ' The value passed in the file-name position is column 0, the same cell that supplies
            ' the folder part of the path.
            dxffilename = dg.Item(0, nCounter - 1).Value

            ' Each label is built from this row's cells by the layout strings loaded in
            ' RetrieveRegSettings; an empty layout yields an empty label.
            lbl1 = GetLabelContent(nCounter, Me.sLabel1)
            lbl2 = GetLabelContent(nCounter, Me.sLabel2)
            lbl3 = GetLabelContent(nCounter, Me.sLabel3)
            lbl4 = GetLabelContent(nCounter, Me.sLabel4)

            ' The part type is chosen from the file name alone, extension included, so an appended
            ' default extension affects the result.
            pt = objCommonSettings.GetPartType(Path.GetFileName(strFilePathAndFileName))

            ' This one GUID is passed in two positions of the Add call and then becomes PartGUId
            ' of every tagged variable below, linking them to this row's record.
            GUID = objCommonSettings.ReturnGUID()
            DataCollection.ImpDataItems.Add(strFilePathAndFileName, cbd, folderpath, ssst, rev, fqty, dxffilename, UnlockKey, DirectCutYorN, lbl1, lbl2, lbl3, lbl4, _
                                    "", "", "", "", "", "", "", "", "", GUID, _
                                    "", "", "", "", "", "", "", "", "", "", yn, "90", _
                                    "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", _
                                    3, 3, "", sCurrentExcelFileName, True, 0, "Same as Material", _
                                    False, "0", "", "", "", "", GUID)

            'If this is an SCN then the macro needs to be read to pull the vars.
            'we will insert these tagged vars into db
            If pt.Trim = "SCN" Then
                ' The path used is the one built above, with any default extension already
                ' appended.
                Macros.read_a_macro_from_file(strFilePathAndFileName)
                If Macros.SCNs.Count > 0 Then
                    ' SCNs is read by index from 1 to Count, so it is treated as a 1-based
                    ' collection.
                    For nVariable As Integer = 1 To Macros.SCNs.Count
                        ' Only entries whose Field5 is TAGGED after trimming are stored; all
                        ' others are skipped.
                        If Macros.SCNs(nVariable).Field5.Trim = "TAGGED" Then
                            TaggedGUID = objCommonSettings.ReturnGUID()
                            ' Each tagged variable gets its own new GUID; its name, formula and
                            ' value come from Field2, Field3 and Field4 of the macro entry.
                            Dim tVar As New rcNewDataLayer.TagVar
                            tVar.TaggedVarGUID = TaggedGUID
                            tVar.PartGUId = GUID
                            tVar.VarName = Macros.SCNs(nVariable).Field2
                            tVar.VarValue = Macros.SCNs(nVariable).Field4
                            tVar.VarFormula = Macros.SCNs(nVariable).Field3
                            Data.TagVar_Functions_InsertNewTaggedVar(tVar)
                        End If
                    Next
                End If
                ' A new instance replaces the one just read, so the next SCN row never reuses
                ' these entries.
                Macros = Nothing
                Macros = New clsMacroFunctions()
            End If

            nCounter = nCounter + 1
            ProgressBar1.Value = ProgressBar1.Value + 1
        Loop

        ProgressBar1.Visible = False
        ' Closing the form ends the run after one pass over the grid, so each form instance
        ' imports only once.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Releases the shared captions dialog, which ShowDialog only hid.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        newFrmLabelCaptions.Dispose()

    End Sub

    ''' <summary>
    ''' Order matters: the helper objects must exist before any import, and FormatDG must build the
    ''' nine columns before a file is loaded, because ImportExcelSpreadsheet writes cells by index.
    ''' </summary>
    Private Sub frmMain_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        SCN = New clsSCNs
        Macros = New clsMacroFunctions

        ' Only the base folder box is restored here; the file must be chosen again each session.
        txtDefaultPath.Text = Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", _
        "RenlaRel1LastSelectedPath", "")

        RetrieveRegSettings()

        FormatDG()

    End Sub

    ''' <summary>
    ''' Rebuilds dg as nine grey, unsortable, string text columns. Their order is the contract used
    ''' elsewhere: column n-1 holds the field that label digit n selects, and columns 0 to 3 feed
    ''' the path, quantity and material code. Any exception while building is caught and discarded.
    ''' </summary>
    Private Sub FormatDG()
        '====================================================================================
        '. initialize the data grid as empty, matrix with column header
        '====================================================================================
        Try
            'Folder Name
            With dg
                Dim Col1 As New DataGridViewTextBoxColumn
                ' Existing columns are cleared first, so calling this again does not duplicate
                ' them.
                .Columns.Clear()

                .RowTemplate.Height = 20
                ' No blank new-row line is shown, so RowCount counts only data rows, which the
                ' btnImport_Click loop relies on.
                .AllowUserToAddRows = False
                .RowHeadersVisible = True
                Col1.Name = "Col1"
                Col1.HeaderText = "Folder Name"
                Col1.Width = 75
                Col1.Visible = True
                Col1.ValueType = GetType(String)
                With Col1
                    .DefaultCellStyle.BackColor = Color.LightGray
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                End With
                ' Sorting is off in every column, so the grid rows keep the file's line order.
                .Columns.Add(Col1)
                'DXF File Name
                Dim Col2 As New DataGridViewTextBoxColumn
                Col2.Name = "Col2"
                Col2.HeaderText = "DXF File Name"
                Col2.Width = 80
                Col2.Visible = True
                Col2.ValueType = GetType(String)
                With Col2
                    .DefaultCellStyle.BackColor = Color.LightGray
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                End With
                .Columns.Add(Col2)
                'Qty
                Dim Col3 As New DataGridViewTextBoxColumn
                Col3.Name = "Col3"
                Col3.HeaderText = "Quantity"
                Col3.Width = 53
                Col3.Visible = True
                Col3.ValueType = GetType(String)
                With Col3
                    .DefaultCellStyle.BackColor = Color.LightGray
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                End With
                .Columns.Add(Col3)
                'Material Code
                Dim Col4 As New DataGridViewTextBoxColumn
                Col4.Name = "Col4"
                Col4.HeaderText = "Material Code"
                Col4.Width = 75
                Col4.Visible = True
                Col4.ValueType = GetType(String)
                With Col4
                    .DefaultCellStyle.BackColor = Color.LightGray
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                End With
                .Columns.Add(Col4)
                'Customer Name
                Dim Col5 As New DataGridViewTextBoxColumn
                Col5.Name = "Col5"
                Col5.HeaderText = "Customer Name"
                Col5.Width = 85
                Col5.Visible = True
                Col5.ValueType = GetType(String)
                With Col5
                    .DefaultCellStyle.BackColor = Color.LightGray
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                End With
                .Columns.Add(Col5)
                'Actual Order Quantity
                Dim Col6 As New DataGridViewTextBoxColumn
                Col6.Name = "Col6"
                Col6.HeaderText = "Actual Order Quantity"
                Col6.Width = 110
                Col6.Visible = True
                Col6.ValueType = GetType(String)
                With Col6
                    .DefaultCellStyle.BackColor = Color.LightGray
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                End With
                .Columns.Add(Col6)
                'Expected Ship Date
                Dim Col7 As New DataGridViewTextBoxColumn
                Col7.Name = "Col7"
                Col7.HeaderText = "Expected Ship Date"
                Col7.Width = 100
                Col7.Visible = True
                Col7.ValueType = GetType(String)
                With Col7
                    .DefaultCellStyle.BackColor = Color.LightGray
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                End With
                .Columns.Add(Col7)
                'P.O. Number
                Dim Col8 As New DataGridViewTextBoxColumn
                Col8.Name = "Col8"
                Col8.HeaderText = "P.O. Number"
                Col8.Width = 77
                Col8.Visible = True
                Col8.ValueType = GetType(String)
                With Col8
                    .DefaultCellStyle.BackColor = Color.LightGray
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                End With
                .Columns.Add(Col8)
                'Qty In Stock
                Dim Col9 As New DataGridViewTextBoxColumn
                Col9.Name = "Col9"
                Col9.HeaderText = "Quantity in Stock"
                Col9.Width = 100
                Col9.Visible = True
                Col9.ValueType = GetType(String)
                With Col9
                    .DefaultCellStyle.BackColor = Color.LightGray
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                End With
                .Columns.Add(Col9)
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reloads the nine captions and four label layouts from the registry and copies the captions
    ''' into the shared captions dialog. It runs at load and around each dialog, so these fields
    ''' follow the registry.
    ''' </summary>
    Public Sub RetrieveRegSettings()

        'Registry Settings
        sFolderNameCaption = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1FolderNameCaption", ""), String)
        sDXFFileNameCaption = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1DXFFileNameCaption", ""), String)
        sQuantityCaption = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1QuantityCaption", ""), String)
        sMatCodeCaption = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1MatCodeCaption", ""), String)
        sCustomerNameCaption = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1CustomerNameCaption", ""), String)
        sActOrderQtyCaption = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1ActOrderQtyCaption", ""), String)
        sExpShipDateCaption = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1ExpShipDateCaption", ""), String)
        sPONumberCaption = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1PONumberCaption", ""), String)
        sQtyInStockCaption = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1QtyInStockCaption", ""), String)
        ' A missing value becomes Nothing, which Len treats as length 0, so GetLabelContent and
        ' btnConfigLabels_Click simply skip that layout.
        sLabel1 = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1LabelOne", ""), String)
        sLabel2 = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1LabelTwo", ""), String)
        sLabel3 = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1LabelThree", ""), String)
        sLabel4 = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1LabelFour", ""), String)

        ' The dialog's boxes are refreshed on every call, so it always opens showing the stored
        ' captions.
        newFrmLabelCaptions.txtFolderName.Text = sFolderNameCaption
        newFrmLabelCaptions.txtDXFName.Text = sDXFFileNameCaption
        newFrmLabelCaptions.txtQty.Text = sQuantityCaption
        newFrmLabelCaptions.txtMatCode.Text = sMatCodeCaption
        newFrmLabelCaptions.txtCustName.Text = sCustomerNameCaption
        newFrmLabelCaptions.txtActualOrderQty.Text = sActOrderQtyCaption
        newFrmLabelCaptions.txtExpectShipDate.Text = sExpShipDateCaption
        newFrmLabelCaptions.txtPONum.Text = sPONumberCaption
        newFrmLabelCaptions.txtQtyInStock.Text = sQtyInStockCaption

    End Sub

    Public Sub ProcessLabels()

    End Sub

    ''' <summary>
    ''' Builds one label for grid row nIndex, which is 1-based, by reading psLabel one character at
    ''' a time; each digit 1 to 9 appends its caption followed by that column's value. Repeated
    ''' digits repeat their part, and other characters add nothing.
    ''' </summary>
    Private Function GetLabelContent(ByVal nIndex As Integer, ByVal psLabel As String) As String

        Dim i As Integer
        Dim sLetter As String
        Dim sOut As String

        sOut = ""

        For i = 1 To Len(psLabel)

            sLetter = Mid(psLabel, i, 1)
            If sLetter = "1" Then
                ' For example, layout "31" with captions Qty: and Folder:, quantity 5 and folder
                ' F1 gives Qty: 5Folder: F1, since no separator is added between parts.
                sOut = sOut + sFolderNameCaption & dg.Item(0, nIndex - 1).Value
            ElseIf sLetter = "2" Then
                sOut = sOut + sDXFFileNameCaption & dg.Item(1, nIndex - 1).Value
            ElseIf sLetter = "3" Then
                sOut = sOut + sQuantityCaption & dg.Item(2, nIndex - 1).Value
            ElseIf sLetter = "4" Then
                sOut = sOut + sMatCodeCaption & dg.Item(3, nIndex - 1).Value
            ElseIf sLetter = "5" Then
                sOut = sOut + sCustomerNameCaption & dg.Item(4, nIndex - 1).Value
            ElseIf sLetter = "6" Then
                sOut = sOut + sActOrderQtyCaption & dg.Item(5, nIndex - 1).Value
            ElseIf sLetter = "7" Then
                sOut = sOut + sExpShipDateCaption & dg.Item(6, nIndex - 1).Value
            ElseIf sLetter = "8" Then
                sOut = sOut + sPONumberCaption & dg.Item(7, nIndex - 1).Value
            ElseIf sLetter = "9" Then
                sOut = sOut + sQtyInStockCaption & dg.Item(8, nIndex - 1).Value
            End If

        Next

        GetLabelContent = sOut

    End Function

    ''' <summary>
    ''' Every edit is cancelled, so grid contents can change only through ImportExcelSpreadsheet.
    ''' </summary>
    Private Sub dg_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dg.CellBeginEdit

        e.Cancel = True

    End Sub

    ''' <summary>
    ''' Opens a new label-layout dialog with a checkbox ticked for each digit found in each of the
    ''' four stored layouts, then disposes the dialog after it closes.
    ''' </summary>
    Private Sub btnConfigLabels_Click(sender As System.Object, e As System.EventArgs) Handles btnConfigLabels.Click

        Dim newfrmConfigLabels As New frmConfigLabels

        newfrmConfigLabels.sLabel1 = ""
        newfrmConfigLabels.sLabel2 = ""
        newfrmConfigLabels.sLabel3 = ""
        newfrmConfigLabels.sLabel4 = ""

        ' Settings are reread first, so the boxes reflect what is currently stored, not values
        ' loaded earlier.
        RetrieveRegSettings()

        Dim nLen As Integer
        nLen = Len(sLabel1)
        Dim nLoop As Integer
        Dim sLetter As String

        newfrmConfigLabels.txtLabel1.Text = ""

        ' Digits map to the same fields as in GetLabelContent; repeated digits just tick the same
        ' box again, and an empty or missing layout ticks nothing.
        For nLoop = 0 To nLen - 1
            sLetter = sLabel1.Substring(nLoop, 1)
            Select Case sLetter
                Case "1"
                    newfrmConfigLabels.chkFolderName1.Checked = True
                Case "2"
                    newfrmConfigLabels.chkDxfFileName1.Checked = True
                Case "3"
                    newfrmConfigLabels.chkQty1.Checked = True
                Case "4"
                    newfrmConfigLabels.chkMatCode1.Checked = True
                Case "5"
                    newfrmConfigLabels.chkCustName1.Checked = True
                Case "6"
                    newfrmConfigLabels.chkActualOrderQty1.Checked = True
                Case "7"
                    newfrmConfigLabels.chkExpShipDate1.Checked = True
                Case "8"
                    newfrmConfigLabels.chkPONum1.Checked = True
                Case "9"
                    newfrmConfigLabels.chkQtyInStock1.Checked = True
            End Select
        Next

        nLen = Len(sLabel2)
        newfrmConfigLabels.txtLabel2.Text = ""

        For nLoop = 0 To nLen - 1
            sLetter = sLabel2.Substring(nLoop, 1)
            Select Case sLetter
                Case "1"
                    newfrmConfigLabels.chkFolderName2.Checked = True
                Case "2"
                    newfrmConfigLabels.chkDxfFileName2.Checked = True
                Case "3"
                    newfrmConfigLabels.chkQty2.Checked = True
                Case "4"
                    newfrmConfigLabels.chkMatCode2.Checked = True
                Case "5"
                    newfrmConfigLabels.chkCustName2.Checked = True
                Case "6"
                    newfrmConfigLabels.chkActualOrderQty2.Checked = True
                Case "7"
                    newfrmConfigLabels.chkExpShipDate2.Checked = True
                Case "8"
                    newfrmConfigLabels.chkPONum2.Checked = True
                Case "9"
                    newfrmConfigLabels.chkQtyInStock2.Checked = True
            End Select
        Next

        nLen = Len(sLabel3)
        newfrmConfigLabels.txtLabel3.Text = ""

        For nLoop = 0 To nLen - 1
            sLetter = sLabel3.Substring(nLoop, 1)
            Select Case sLetter
                Case "1"
                    newfrmConfigLabels.chkFolderName3.Checked = True
                Case "2"
                    newfrmConfigLabels.chkDxfFileName3.Checked = True
                Case "3"
                    newfrmConfigLabels.chkQty3.Checked = True
                Case "4"
                    newfrmConfigLabels.chkMatCode3.Checked = True
                Case "5"
                    newfrmConfigLabels.chkCustName3.Checked = True
                Case "6"
                    newfrmConfigLabels.chkActualOrderQty3.Checked = True
                Case "7"
                    newfrmConfigLabels.chkExpShipDate3.Checked = True
                Case "8"
                    newfrmConfigLabels.chkPONum3.Checked = True
                Case "9"
                    newfrmConfigLabels.chkQtyInStock3.Checked = True
            End Select
        Next

        nLen = Len(sLabel4)
        newfrmConfigLabels.txtLabel4.Text = ""

        For nLoop = 0 To nLen - 1
            sLetter = sLabel4.Substring(nLoop, 1)
            Select Case sLetter
                Case "1"
                    newfrmConfigLabels.chkFolderName4.Checked = True
                Case "2"
                    newfrmConfigLabels.chkDxfFileName4.Checked = True
                Case "3"
                    newfrmConfigLabels.chkQty4.Checked = True
                Case "4"
                    newfrmConfigLabels.chkMatCode4.Checked = True
                Case "5"
                    newfrmConfigLabels.chkCustName4.Checked = True
                Case "6"
                    newfrmConfigLabels.chkActualOrderQty4.Checked = True
                Case "7"
                    newfrmConfigLabels.chkExpShipDate4.Checked = True
                Case "8"
                    newfrmConfigLabels.chkPONum4.Checked = True
                Case "9"
                    newfrmConfigLabels.chkQtyInStock4.Checked = True
            End Select
        Next

        ' The dialog is modal, so disposing it right after ShowDialog returns is safe for this
        ' handler.
        newfrmConfigLabels.ShowDialog()
        newfrmConfigLabels.Dispose()

    End Sub

    ''' <summary>
    ''' Settings are loaded before the dialog opens so it shows the stored captions, and again after
    ''' it closes so this form's caption fields match the registry afterwards.
    ''' </summary>
    Private Sub btnConfigCaptions_Click(sender As System.Object, e As System.EventArgs) Handles btnConfigCaptions.Click

        RetrieveRegSettings()
        newFrmLabelCaptions.ShowDialog()
        RetrieveRegSettings()

    End Sub

End Class
