' Helper methods of the import wizard form that bring a spreadsheet or comma-delimited file into
' the grids and turn the mapped data into rows. GetFile asks for a file and remembers its folder.
' ImportFile then loads one sheet or the parsed text into the DataTable dsImport and binds it to
' gdData, so that ValidateData can check the column captions the user has assigned. SetColumnWidth
' copies gdData's column widths onto gd2, which shares its column indexes. AddDataItem and
' AddVarItem add part rows and variable rows to the DataItems and VarItems tables of ds, linking
' them through the part GUID, and the GetVar helpers split grid text of the form NAME=VALUE.
Partial Public Class x_frmNewImpWiz
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the folder part of a path, including the trailing backslash, by scanning backward
    ''' for the last backslash. For "C:\a\b.csv" (length 10) the backslash is found at j=5, so
    ''' nLen=5 and Mid(1, 5) gives "C:\a\". When the path has no backslash, no assignment happens
    ''' and the result is Nothing.
    ''' </summary>
    Function GetPath(ByVal psPath As String) As String
        Dim sChar As String
        Dim nLen As Short
        Dim j As Short

        For j = Len(psPath) To 1 Step -1
            sChar = Mid(psPath, j, 1)
            If sChar = "\" Then
                nLen = Len(psPath) - j
                GetPath = Mid(psPath, 1, Len(psPath) - nLen)
                ' Setting j to 0 ends the Step -1 loop after this pass, so only the last backslash
                ' counts.
                j = 0
            End If
        Next

    End Function

    ''' <summary>
    ''' Chooses a reader from the file extension, stores the loaded table in dsImport and binds it
    ''' to gdData. Any exception not handled inside a branch reaches the outer Catch, which reports
    ''' the method name and message. The function never assigns a return value.
    ''' </summary>
    Private Function ImportFile(ByVal psFileName As String) As Object
        ' Library Reference ExcelDataReader
        ' Library Reference DTG.Excle (version 2, DTGExcel.dll)
        Dim oExcelReader As Excel.IExcelDataReader
        Dim nIndex As Short = 0
        DTG.Excel.ExcelWorkbook.SetLicenseCode("YOUR-LICENSE-CODE")
        Try
            Dim oWorkbook As DTG.Excel.ExcelWorkbook

            ' Lowercasing lets ".XLSX" or ".Csv" match the cases below.
            Dim sExt As String = System.IO.Path.GetExtension(psFileName).ToLower

            Select Case sExt
                Case ".xlsx"
                    ' The stream closes at End Using, but the chosen table has already been read
                    ' into memory, so adding a column to it afterward still works.
                    Using stream As IO.FileStream = IO.File.Open(psFileName, IO.FileMode.Open, IO.FileAccess.Read)
                    Dim lstSheets As New List(Of bsMisc.SheetList)
                    oExcelReader = Excel.ExcelReaderFactory.CreateOpenXmlReader(stream)
                    Dim nCountOf As Integer = oExcelReader.AsDataSet.Tables.Count

                    ' Builds an index/name entry for every sheet so GetSheetNumber can offer them
                    ' to choose from.
                    For nWork As Integer = 0 To nCountOf - 1
                        Dim sheetData As New bsMisc.SheetList

                        sheetData.nIndex = nWork
                        sheetData.Name = oExcelReader.AsDataSet.Tables(nWork).TableName
                        lstSheets.Add(sheetData)
                    Next

                    Dim sSelectedSheet As String = ""
                    ' A workbook with one sheet is used without asking. With several sheets, a
                    ' Nothing or empty answer from GetSheetNumber falls back to the first sheet.
                    If nCountOf > 1 Then
                        sSelectedSheet = GetSheetNumber(lstSheets)
                        If IsNothing(sSelectedSheet) Then
                            sSelectedSheet = oExcelReader.AsDataSet.Tables(0).TableName
                        Else
                            If sSelectedSheet = "" Then
                                sSelectedSheet = oExcelReader.AsDataSet.Tables(0).TableName
                            End If
                        End If
                    Else
                        sSelectedSheet = oExcelReader.AsDataSet.Tables(0).TableName
                    End If

                    ' The sheet is looked up by its table name, so the name returned by
                    ' GetSheetNumber has to match a TableName exactly.
                    dsImport = oExcelReader.AsDataSet.Tables.Item(sSelectedSheet)
                    End Using
                    ' Every branch appends an extra "N/A" column, so gdData always has one column
                    ' more than the source data.
                    dsImport.Columns.Add("N/A")
                    Me.gdData.DataSource = dsImport
                Case ".xls"
                    ' Any failure in the binary reader path, whether opening, parsing or selecting
                    ' the sheet, drops to the fallback reader below.
                    Try
                        Using stream As IO.FileStream = IO.File.Open(psFileName, IO.FileMode.Open, IO.FileAccess.Read)
                        Dim lstSheets As New List(Of bsMisc.SheetList)

                        oExcelReader = Excel.ExcelReaderFactory.CreateBinaryReader(stream)
                        Dim nCountOf As Integer = oExcelReader.AsDataSet.Tables.Count

                        For nWork As Integer = 0 To nCountOf - 1
                            Dim sheetData As New bsMisc.SheetList

                            sheetData.nIndex = nWork
                            sheetData.Name = oExcelReader.AsDataSet.Tables(nWork).TableName
                            lstSheets.Add(sheetData)
                        Next

                        Dim sSelectedSheet As String = ""
                        If nCountOf > 1 Then
                            sSelectedSheet = GetSheetNumber(lstSheets)
                            If IsNothing(sSelectedSheet) Then
                                sSelectedSheet = oExcelReader.AsDataSet.Tables(0).TableName
                            Else
                                If sSelectedSheet = "" Then
                                    sSelectedSheet = oExcelReader.AsDataSet.Tables(0).TableName
                                End If
                            End If
                        Else
                            sSelectedSheet = oExcelReader.AsDataSet.Tables(0).TableName
                        End If

                        dsImport = oExcelReader.AsDataSet.Tables.Item(sSelectedSheet)
                        dsImport.Columns.Add("N/A")
                        End Using
                    Catch ex As Exception
                        ' The fallback reads only the first worksheet and does not prompt for a
                        ' sheet.
                        oWorkbook = DTG.Excel.ExcelWorkbook.ReadXLS(psFileName)
                        dsImport = oWorkbook.Worksheets(0).WriteToDataTable
                        dsImport.Columns.Add("N/A")
                    End Try
                    Me.gdData.DataSource = dsImport
                ' Both extensions go through the same comma-delimited parser.
                Case ".csv", ".txt"
                    dsImport = ReadAndParseCSVFile(psFileName)
                    dsImport.Columns.Add("N/A")
                    Me.gdData.DataSource = dsImport
                ' Any other extension is tried as comma-delimited text. If that fails, the message
                ' is shown, dsImport and the grid keep their earlier contents, and the column
                ' hiding below still runs.
                Case Else
                    Try
                        dsImport = ReadAndParseCSVFile(psFileName)
                        dsImport.Columns.Add("N/A")
                        Me.gdData.DataSource = dsImport
                    Catch ex As Exception
                        MessageBox.Show("File format not supported.")
                    End Try
            End Select

            ' Hides every gd2 column whose index lies past the columns of gdData. For example, if
            ' gdData has 5 columns (including "N/A") and gd2 has 8, then indexes 5, 6 and 7 are
            ' hidden.
            nIndex = gdData.DisplayLayout.Bands(0).Columns.Count
            While nIndex <= gd2.DisplayLayout.Bands(0).Columns.Count - 1
                gd2.DisplayLayout.Bands(0).Columns(nIndex).Hidden = True
                nIndex = nIndex + 1
            End While

        Catch ex As Exception
            MsgBox("Error occurred in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ". Error message is: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Parses a comma-delimited file into a table of string columns. TextFieldParser splits each
    ''' line into fields, and the table grows as wider rows appear.
    ''' </summary>
    Private Function ReadAndParseCSVFile(ByVal psFileName As String) As DataTable
        Dim dt As New DataTable
        Dim cCount As Integer = 0

        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(psFileName)

            MyReader.TextFieldType = FileIO.FieldType.Delimited
            MyReader.SetDelimiters(",")
            Dim firstrow As Boolean = True
            While Not MyReader.EndOfData

                Dim currentRow As String() = MyReader.ReadFields()
                '--- map columns
                If firstrow = True Then
                    firstrow = False
                    ' The first row sets the starting column count and the names Column1..ColumnN.
                    ' That row is also stored as data, so any header text remains in the table.
                    cCount = currentRow.Length

                    For countCols As Integer = 1 To cCount
                        dt.Columns.Add("Column" & countCols.ToString.Trim, GetType(String))
                    Next
                    Dim nRow As DataRow

                    nRow = dt.NewRow
                    For colCount As Integer = 1 To cCount
                        Dim var As String = ""
                        Try
                            ' Because cCount equals the row length here, the index stays in range;
                            ' the Catch only guarantees an empty string otherwise.
                            var = currentRow(colCount - 1).ToString
                        Catch ex As Exception
                            var = ""
                        End Try
                        nRow(colCount - 1) = var
                    Next
                    dt.Rows.Add(nRow)
                Else
                    Dim i As Integer = 1
                    Dim nRow As DataRow

                    nRow = dt.NewRow
                    cCount = currentRow.Length
                    ' A wider row adds default-named columns until the counts match. A narrower
                    ' row leaves its trailing cells DBNull. For example, if the first row has 3
                    ' fields and a later row has 5, two columns are added and every earlier row
                    ' holds DBNull in them.
                    If dt.Columns.Count < currentRow.Length Then
                        While dt.Columns.Count <> currentRow.Length
                            dt.Columns.Add()
                        End While
                    End If
                    For i = 1 To cCount
                        Dim var As String = ""
                        Try
                            var = currentRow(i - 1).ToString
                        Catch ex As Exception
                            var = ""
                        End Try
                        nRow(i - 1) = var
                    Next

                    dt.Rows.Add(nRow)
                End If

            End While
        End Using

        Return dt

    End Function
    ''' <summary>
    ''' Gives each visible gdData column's width to the gd2 column at the same index, so the two
    ''' grids line up. Hidden columns are skipped. Any error, such as gd2 having fewer columns, is
    ''' swallowed and the remaining columns are left unchanged.
    ''' </summary>
    Private Sub SetColumnWidth()
        Try
            Dim e As Infragistics.Win.UltraWinGrid.ColumnEnumerator = Me.gdData.DisplayLayout.Bands(0).Columns.GetEnumerator
            Do While e.MoveNext
                Dim c As Infragistics.Win.UltraWinGrid.UltraGridColumn = e.Current
                If c.Hidden = False Then
                    Dim nColumnWidth As Integer = c.Width
                    Dim nPosSorce As Integer = c.Index
                    Me.gd2.DisplayLayout.Bands(0).Columns(nPosSorce).Width = nColumnWidth
                End If
            Loop
        Catch ex As Exception

        End Try

    End Sub 'SetColumnWidth

    ''' <summary>
    ''' Appends every saved format name to the combo without clearing it first, so a repeated call
    ''' adds the names again.
    ''' </summary>
    Private Sub LoadFormatCombo()
        Try
            For Each f As rcNewDataLayer.WizFormat In Data.Entity_List_WizFormats
                cboSavedFormat.Items.Add(f.FormatName)
            Next
        Catch ex As Exception
            MsgBox("Error occurred in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ". Error message is: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one DataItems row from the given values. Most parameters are ByRef, so changes made
    ''' here to PartName, IsAssembly and AssemblyGUID are visible to the caller afterward.
    ''' </summary>
    Private Sub AddDataItem(ByRef PartName As String,
                            ByRef PartMaterial As String,
                            ByRef XDim As String,
                            ByRef YDim As String,
                            ByRef ZDim As String,
                            ByRef Qty As String,
                            ByRef Description As String,
                            ByRef IgnorePanel As String,
                            ByRef Backside As String,
                            ByRef LabelInfo1 As String,
                            ByRef LabelInfo2 As String,
                            ByRef LabelInfo3 As String,
                            ByRef LabelInfo4 As String,
                            ByRef CabvisOrCbware As String,
                            ByRef ManualOrgin As String,
                            ByRef LabelInfo5 As String,
                            ByRef LabelInfo6 As String,
                            ByRef LabelInfo7 As String,
                            ByRef LabelInfo8 As String,
                            ByRef Expansion7 As String,
                            ByRef Expansion8 As String,
                            ByRef Expansion9 As String,
                            ByRef Expansion10 As String,
                            ByRef NumberOfVars As String,
                            ByRef PartType As String,
                            ByRef IsAssembly As String,
                            ByRef AssemblyGUID As String,
                            ByRef DOITFilePrimary As String,
                            ByRef DOITFileSecondary As String,
                            ByRef KnowDrawPrim As String,
                            ByRef KnowDrawSec As String,
                            ByRef PostPrim As String,
                            ByRef PostSec As String,
                            ByRef RotatePart As String,
                            ByRef RotateAngle As Integer,
                            ByRef PassedPartName As String,
                            ByRef PartNum As String,
                            ByRef OrginX As String,
                            ByRef OrginY As String,
                            ByRef OrginZ As String,
                            ByRef UseSecKnow As String,
                            ByRef UseSecPost As String,
                            ByRef UseSecDOIT As String,
                            ByRef InheritJobKnw As String,
                            ByRef StartPointLong As String,
                            ByRef InheritLabelData As String,
                            ByRef CNCFileNameComponent As String,
                            ByRef InheritPrimDOIT As String,
                            ByRef InheritPrimKnow As String,
                            ByRef InheritPrimPost As String,
                            ByRef JobDOITFile As String,
                            ByRef JobKNOWFile As String,
                            ByRef JobPrintNests As Short,
                            ByRef JobPrintSingle As Short,
                            ByRef JobPostProcessor As String,
                            ByRef JobName As String,
                            ByRef ShapeDone As Boolean,
                            ByVal FillerQty As Integer,
                            ByVal StartPointLongestSide As Boolean,
                            ByVal NestRotation As String,
                            ByVal Mirror As Boolean,
                            ByVal MirrorType As String,
                            ByVal ClusterName As String,
                            ByVal ClusterLocationPoint As String,
                            ByVal ClusterNormalVector As String,
                            ByVal ClusterRotation As String,
                            ByVal ClusterExpansion1 As String,
                            ByVal ClusterExpansion2 As String,
                            ByVal PackingDirection As Integer,
                            ByVal NestingStart As String,
                            ByVal SheetOrigin As Integer,
                            ByVal NCCodeExtension As String,
                           Optional ByRef sKey As String = "")

        '--- if the path was already defined in Windows Imp Wiz Ex then use it. So we dont have to create an MJF to determine the assembly GUID
        If System.IO.Path.GetExtension(PartName).ToLower = ".mjf" Then
            ' A part name ending in .mjf is treated as an assembly: the extension is removed and
            ' the part is flagged as an assembly.
            PartName = System.IO.Path.GetFileNameWithoutExtension(PartName)
            IsAssembly = "1"
            ' The job GUID is looked up from a folder GUID read from the current user's registry,
            ' together with the stripped part name. If the registry value is missing, an empty
            ' string is passed.
            AssemblyGUID = Data.GetjobGUIDFromFolderGUID(CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "ImportWizardFolderGUID", "")), PartName).JobGUID
        End If

        Dim oRow As DataRow
        ' The DataItems table must contain every column name assigned below; a missing name throws
        ' and lands in the Catch.
        oRow = ds.Tables("DataItems").NewRow()
        Try
            oRow("PartName") = PartName
            oRow("PartMaterial") = PartMaterial
            oRow("XDim") = XDim
            oRow("YDim") = YDim
            oRow("ZDim") = ZDim
            oRow("Qty") = Qty
            oRow("Description") = Description
            oRow("IgnorePanel") = IgnorePanel
            oRow("Backside") = Backside
            oRow("LabelInfo1") = LabelInfo1
            oRow("LabelInfo2") = LabelInfo2
            oRow("LabelInfo3") = LabelInfo3
            oRow("LabelInfo4") = LabelInfo4
            oRow("CabvisOrCbware") = CabvisOrCbware
            oRow("ManualOrgin") = ManualOrgin
            oRow("LabelInfo5") = LabelInfo5
            oRow("LabelInfo6") = LabelInfo6
            oRow("LabelInfo7") = LabelInfo7
            oRow("LabelInfo8") = LabelInfo8
            oRow("Expansion7") = Expansion7
            oRow("Expansion8") = Expansion8
            oRow("Expansion9") = Expansion9
            oRow("Expansion10") = Expansion10
            oRow("NumberOfVars") = NumberOfVars
            oRow("PartType") = PartType
            ' IsAssembly is passed through CheckBooleanNull instead of being stored as raw text
            ' like the other string fields.
            oRow("IsAssembly") = objCommonSettings.CheckBooleanNull(IsAssembly)
            oRow("AssemblyGUID") = AssemblyGUID
            oRow("DOITFilePrimary") = DOITFilePrimary
            oRow("DOITFileSecondary") = DOITFileSecondary
            oRow("KnowDrawPrim") = KnowDrawPrim
            oRow("KnowDrawSec") = KnowDrawSec
            oRow("PostPrim") = PostPrim
            oRow("PostSec") = PostSec
            oRow("RotatePart") = RotatePart
            oRow("RotateAngle") = RotateAngle
            oRow("PassedPartName") = PassedPartName
            oRow("PartNum") = PartNum
            oRow("OrginX") = OrginX
            oRow("OrginY") = OrginY
            oRow("OrginZ") = OrginZ
            oRow("UseSecKnow") = UseSecKnow
            oRow("UseSecPost") = UseSecPost
            oRow("UseSecDOIT") = UseSecDOIT
            oRow("InheritJobKnw") = InheritJobKnw
            oRow("StartPointLong") = StartPointLong
            oRow("InheritLabelData") = InheritLabelData
            oRow("CNCFileNameComponent") = CNCFileNameComponent
            oRow("InheritPrimDOIT") = InheritPrimDOIT
            oRow("InheritPrimKnow") = InheritPrimKnow
            oRow("InheritPrimPost") = InheritPrimPost
            oRow("JobDOITFile") = JobDOITFile
            oRow("JobKNOWFile") = JobKNOWFile
            ' The JobPrintNests parameter is written to the column named JobPrintNest.
            oRow("JobPrintNest") = JobPrintNests
            oRow("JobPrintSingle") = JobPrintSingle
            oRow("JobPostProcessor") = JobPostProcessor
            oRow("JobName") = JobName
            oRow("ShapeDone") = ShapeDone
            ' The optional key becomes the row's PartGUID. When no key is given, it is the empty
            ' string, and AddVarItem rows link to parts through this value.
            oRow("PartGUID") = sKey
            oRow("FillerQty") = FillerQty
            oRow("StartPointLongestSide") = StartPointLongestSide
            oRow("NestRotation") = NestRotation
            oRow("Mirror") = Mirror
            oRow("MirrorType") = MirrorType
            oRow("ClusterName") = ClusterName
            oRow("ClusterLocationPoint") = ClusterLocationPoint
            oRow("ClusterNormalVector") = ClusterNormalVector
            oRow("ClusterRotation") = ClusterRotation
            oRow("ClusterExpansion1") = ClusterExpansion1
            oRow("ClusterExpansion2") = ClusterExpansion2
            oRow("PackingDirection") = PackingDirection
            oRow("NestingStart") = NestingStart
            ' SheetOrigin is written to the column named SheetOrgin.
            oRow("SheetOrgin") = SheetOrigin
            oRow("NCCodeExtension") = NCCodeExtension
            ' Records whether the optMatDesc option was checked when this row was built.
            oRow("MaterialFormat") = optMatDesc.Checked
            ' The row is added only after every assignment succeeds. On any failure, the message
            ' is shown and the row is dropped.
            ds.Tables("DataItems").Rows.Add(oRow)
        Catch ex As Exception
            MsgBox("Failure in AddDataItem")
        End Try

    End Sub 'AddDataItem

    ''' <summary>
    ''' Adds one variable row that is tied to its part through PartGUID. There is no Try here, so a
    ''' missing VarItems table or column throws to the caller.
    ''' </summary>
    Private Sub AddVarItem(ByRef VarName As String,
                           ByRef VarValue As String,
                           ByRef PartGUID As String,
                           Optional ByRef sKey As String = "")
        '--- here I add up all of the Variable rows
        Dim oRow As DataRow
        oRow = ds.Tables("VarItems").NewRow()
        oRow("VarName") = VarName
        oRow("VarValue") = VarValue
        oRow("PartGUID") = PartGUID
        ' The optional key is stored as the variable's own GUID and defaults to the empty string.
        oRow("VarGUID") = sKey
        ds.Tables("VarItems").Rows.Add(oRow)

    End Sub 'AddVarItem

    Private Function GetQTYVar(ByVal psRowCount As Integer) As Integer
        Dim nIndex As Integer = -99

        GetQTYVar = nIndex
    End Function

    ''' <summary>
    ''' Returns the text before the first "=" of a trimmed grid value. For "WIDTH=24", the "=" is at
    ''' position 6, so the result is Mid(1, 5) = "WIDTH". Empty input and the literal "VARIABLE"
    ''' return Nothing.
    ''' </summary>
    Private Function GetVarNameFromGrid(ByVal psString As Object) As String
        Dim j As Short
        Dim nLenCount As Short

        psString = psString.trim

        If Len(psString) = 0 Then
            Exit Function
        End If

        If psString = "VARIABLE" Then
            Exit Function
        End If

        For j = 1 To Len(psString)
            If Mid(psString, j, 1) = "=" Then
                nLenCount = j
                Exit For
            End If
        Next
        Try
            ' When there is no "=", nLenCount stays 0, so Mid gets a length of -1, throws, and the
            ' Catch returns "".
            GetVarNameFromGrid = Mid(psString, 1, nLenCount - 1)
        Catch ex As Exception
            GetVarNameFromGrid = ""
        End Try


    End Function

    ''' <summary>
    ''' Returns the text after the first "=" of a trimmed grid value. For "WIDTH=24", the "=" is at
    ''' position 6, so the result is Mid(7) = "24". Empty input and "VARIABLE" return Nothing.
    ''' </summary>
    Private Function GetVarValueFromGrid(ByVal psString As Object) As String
        Dim sVarName As String
        Dim j As Short
        Dim nLenCount As Short
        Dim nMaxCount As Short

        psString = psString.trim
        If psString = "VARIABLE" Then
            Exit Function
        End If

        If Len(psString) = 0 Then
            Exit Function
        End If

        For j = 1 To Len(psString)
            If Mid(psString, j, 1) = "=" Then
                nLenCount = j
                Exit For
            End If
        Next

        nMaxCount = Len(psString)
        ' Without an "=", nLenCount is 0, so the whole trimmed string is returned as the value.
        sVarName = Mid(psString, nLenCount + 1, nMaxCount)

        GetVarValueFromGrid = sVarName

    End Function

    ''' <summary>
    ''' Reports whether a value matches any entry of sVarArray, ignoring case. Nothing gives False.
    ''' </summary>
    Private Function CompareVars(ByVal psVarname As Object) As Boolean
        Dim j As Integer

        If psVarname Is Nothing Then
            CompareVars = False
            Exit Function
        End If

        CompareVars = False
        ' UBound makes the loop cover every element, from index 0 through the last.
        For j = 0 To UBound(sVarArray)
            If sVarArray(j).ToUpper = psVarname.ToString.ToUpper Then
                '--- it is a variable indeed. lets proceed
                CompareVars = True
                Exit For
            End If
        Next j

    End Function
    ''' <summary>
    ''' Determine that we have the Minimum requirements imported before going onto next screen.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ValidateData() As Boolean
        Dim bValid As Boolean
        Dim j As Integer = 0
        ' The column count is used as a countdown, so columns are checked from last to first.
        Dim nActualColumns As Short = Me.gdData.DisplayLayout.Bands(0).Columns.Count
        Dim bPartFound As Boolean = False
        Dim bMatFound As Boolean = False
        Dim bQtyFound As Boolean = False

        ' Resets the form-level Qty flag so that a result from an earlier check does not carry
        ' over.
        Me.bQtyColFound = False
        DefaultMaterial = Data.SysDef.DefaultMaterial


        ' Because the scan runs backward, if several columns are captioned "Part Name", j ends at
        ' the one with the lowest index.
        While nActualColumns > 0
            If Me.gdData.DisplayLayout.Bands(0).Columns(nActualColumns - 1).Header.Caption = "Part Name" Then
                bPartFound = True
                j = nActualColumns - 1
            End If
            If Me.gdData.DisplayLayout.Bands(0).Columns(nActualColumns - 1).Header.Caption = "Part Material" Then
                bMatFound = True
            ElseIf DefaultMaterial.Length > 0 Then
                'setting the defaultmaterial to true doesnt have to do anything with the default material; it just means that there is a default material stamped which is enough to satisfy the requirements
                bMatFound = True
            End If

            If Me.gdData.DisplayLayout.Bands(0).Columns(nActualColumns - 1).Header.Caption = "Qty" Then
                bQtyFound = True
                Me.bQtyColFound = True
            End If

            nActualColumns = nActualColumns - 1
        End While

        'Part Name length check here.
        If bPartFound Then
            ' Every row of the chosen part column must be within the configured path length limit,
            ' or the part requirement is treated as unmet.
            If Not ValidatePartPathLength(j) Then
                MsgBox("One of the parts in the imported data stream has a path that is greater than 80 characters. This job will not run.")
                bPartFound = False
            End If
        End If

        ' All three captions are needed: part, material (or a default material) and quantity.
        If bPartFound And bMatFound And bQtyFound Then
            bValid = True
        Else
            bValid = False
        End If

        Return bValid
    End Function

    ''' <summary>
    ''' Checks every grid row's cell in the given column against
    ''' objCommonSettings.PathToPartLengthLimit, skipping DBNull cells. It does not stop at the
    ''' first long value, but any one of them makes the result False.
    ''' </summary>
    Private Function ValidatePartPathLength(nPartColumnIndex As Integer) As Boolean
        Dim bValid As Boolean = True
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.gdData.Rows
            If Not TypeOf (row.Cells(nPartColumnIndex).Value) Is DBNull Then
                If CStr(row.Cells(nPartColumnIndex).Value).Length > objCommonSettings.PathToPartLengthLimit Then bValid = False
            End If
        Next
        Return bValid
    End Function
    ''' <summary>
    ''' Shows the open dialog, starting in the last folder used or else the application folder. It
    ''' returns the chosen path, or Nothing when the dialog is not confirmed.
    ''' </summary>
    Private Function GetFile() As String
        Try
            ' The last-used folder is read from the current user's registry, with an empty default
            ' when the value does not exist.
            Dim sPathValue As Object = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "PathsLastSelectedCommaPath", "")
            If Len(sPathValue) > 0 Then
                OpenFileDialog1.InitialDirectory = sPathValue
            Else
                OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
            End If
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "Comma Del and Excel Files (*.csv,*.xls,*.xlsx)|*.csv;*.xls;*.xlsx|Old Excel Files (*.xls)|*.xls|New Excel Files (*.xlsx)|*.xlsx|Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sExcelFileName = OpenFileDialog1.FileName
                sJbName = Me.sExcelFileName
                ' Saves the chosen file's folder, with its trailing backslash from GetPath, as the
                ' start folder for the next call.
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "PathsLastSelectedCommaPath", GetPath(Me.sExcelFileName))

                ' The header-row and format controls stay disabled until a file has been picked.
                txtHeaderRows.Enabled = True
                cboSavedFormat.Enabled = True
                btnDeleteFormat.Enabled = True
                btnSaveFormat.Enabled = True

                GetFile = sExcelFileName
            End If
        Catch ex As Exception
            MsgBox("Error occurred in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ". Error message is: " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Runs a program with arguments and blocks until it exits. Returns True on success, or False
    ''' after showing the error.
    ''' </summary>
    Public Function StartProcess(ByVal sProcName As String, ByVal sArgList As String) As Boolean
        Dim oProc As New Process
        Dim pi As ProcessStartInfo

        Try
            pi = New ProcessStartInfo(sProcName, sArgList)

            oProc.StartInfo = pi
            oProc.Start()
            ' WaitForExit holds the calling thread, so the form does not respond while the child
            ' process runs.
            oProc.WaitForExit()
            Threading.Thread.Sleep(500)
            ' After the pause, DoEvents processes window messages that queued up during the wait.
            Application.DoEvents()
            StartProcess = True

        Catch ex As Exception
            MsgBox("StartProcess failed with the following error: " & sProcName & " failed with: " & ex.Message & vbCrLf & vbCrLf & "Parameters passed are " & sProcName & " and " & sArgList)
            StartProcess = False
        Finally
            ' The Process object is disposed whether the start succeeds or fails.
            oProc.Dispose()
        End Try

    End Function 'StartProcess

End Class
