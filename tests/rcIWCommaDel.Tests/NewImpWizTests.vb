Imports System.IO
Imports System.IO.Compression
Imports Xunit

<Collection("sql")>
Public Class NewImpWizTests
    ''' <summary>
    ''' The fixture parameter only ties the class to the shared "sql" collection; the constructor
    ''' does nothing with it.
    ''' </summary>
    Public Sub New(fx As SqlFixture)
    End Sub

    Private Shared Function NewWizard(data As alraLio.clsData) As rcIWCommaDel.x_frmNewImpWiz
        ' Data is set in the initializer, before ShowMe or ImportFile can use it.
        Return New rcIWCommaDel.x_frmNewImpWiz With {.Data = data}
    End Function

    <Fact>
    Public Sub TypesChosenAreSavedClearedAppliedImportedAndTheFormatDeleted()
        ' name is "N" plus six GUID hex digits, a format name unlikely to clash with formats saved
        ' by other runs.
        Dim data As New alraLio.clsData(), name = "N" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim csv = NewFolder("newwiz") & "\SHOP4.csv"
        ' The third line quotes "MEL 58"; the asserts below expect the quotes gone and the space
        ' kept.
        File.WriteAllLines(csv, {"Name,Material,Count,Len", "C:\Parts\A.dxf,MEL34,5,10.5", "C:\Parts\B.dxf,""MEL 58"",1,7"})
        Dim wiz = NewWizard(data)
        Run("x_frmNewImpWiz", Sub(f)
                                  Dim gd2 = Field(Of Object)(f, "gd2")
                                  ' DeclaredOnly limits the lookup to a Rows property declared on
                                  ' gd2's own runtime type, skipping inherited ones; the first
                                  ' row's Cells are then reached late-bound.
                                  Dim types = gd2.GetType().GetProperty("Rows", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.DeclaredOnly).GetValue(gd2)(0).Cells
                                  ' With one header row the first line is taken as column names,
                                  ' which leaves the two data rows that rows.Count checks.
                                  Field(Of Object)(f, "txtHeaderRows").Value = 1
                                  For Each t In {"Part Name", "Part Material", "Qty", "X Dim"}.Select(Function(v, i) (v, i))
                                      types(t.i).Value = t.v
                                  Next
                                  ' The answer is queued before Save Format because Wizard.Run
                                  ' types the next queued answer into the first input box that
                                  ' appears and clicks its OK.
                                  Answers.Enqueue(name)
                                  Field(Of Button)(f, "btnSaveFormat").PerformClick()
                                  Field(Of Button)(f, "Button3").PerformClick()
                                  ' After Button3 the first column's caption must read "Select
                                  ' Data Type"; re-selecting the saved format and clicking Button2
                                  ' must then give the rows checked below.
                                  Assert.Equal("Select Data Type", Field(Of Object)(f, "gdData").DisplayLayout.Bands(0).Columns(0).Header.Caption)
                                  Field(Of ComboBox)(f, "cboSavedFormat").SelectedItem = name
                                  Field(Of Button)(f, "Button2").PerformClick()
                              End Sub, Function()
                                                       wiz.ShowMe(False, "", csv)
                                                       Return 0
                                                   End Function)
        Assert.Empty(Messages)
        ' wiz.ds is read after the window has closed; the wizard object keeps the imported table.
        Dim rows = wiz.ds.Tables("DataItems").Rows
        Assert.Equal(2, rows.Count)
        ' JobName is the file name without its extension, SHOP4; MaterialFormat is compared as
        ' text, "True".
        Assert.Equal({"C:\Parts\A.dxf", "MEL34", "5", "10.5", "SHOP4", "True"}, {rows(0)("PartName"), rows(0)("PartMaterial"), rows(0)("Qty"), rows(0)("XDim"), rows(0)("JobName"), rows(0)("MaterialFormat").ToString})
        Assert.Equal({"C:\Parts\B.dxf", "MEL 58", "1", "7"}, {rows(1)("PartName"), rows(1)("PartMaterial"), rows(1)("Qty"), rows(1)("XDim")})

        ' a later session deletes the format
        Run("x_frmNewImpWiz", Sub(f)
                                  ' A fresh wizard on a fresh clsData picks the format by its
                                  ' text, so the delete works on what was stored, not on the first
                                  ' session's objects.
                                  Field(Of ComboBox)(f, "cboSavedFormat").Text = name
                                  Field(Of Button)(f, "btnDeleteFormat").PerformClick()
                              End Sub, Function()
                                                       NewWizard(New alraLio.clsData()).ShowMe(False, "", csv)
                                                       Return 0
                                                   End Function)
        Assert.Contains(Messages, Function(m) m.Contains("This saved format has been deleted."))
        ' Checked through yet another clsData, so the result does not rest on the deleting
        ' session's objects.
        Assert.Null(New alraLio.clsData().Entity_List_WizFormats.Retrieve(name))
    End Sub

    <Fact>
    Public Sub CommandLineRunReadsAnXlsxWithTheSavedFormat()
        Dim data As New alraLio.clsData(), name = "X" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' The spec's types follow the sheet's columns in order (Qty, Part, Mat), matching the
        ' values asserted on the row.
        data.Entity_List_WizFormats.Add(New rcNewDataLayer.WizFormat With {.FormatName = name, .FormatSpec = "1,Qty,Part Name,Part Material:", .MaterialFormat = True}, True)
        Dim xlsx = NewFolder("newwiz") & "\ORDER9.xlsx"
        WriteXlsx(xlsx, {"Qty", "Part", "Mat"}, {"3", "C:\Parts\C.dxf", "OAK"})
        ' formName "(none)" never matches a form, so the user part never runs; any window that
        ' appears is recorded in Messages and closed.
        Dim ds = Run("(none)", Sub(f)
                               End Sub, Function() New rcIWCommaDel.clsXCLMain With {.Data = data}.XCLMainNew(True, Nothing, name, xlsx))
        Assert.Empty(Messages)
        ' the format's material option (by code) is applied: the rows say "not by description"
        Dim r = ds.Tables("DataItems").Rows(0)
        Assert.Equal({"C:\Parts\C.dxf", "OAK", "3", "ORDER9", "False"}, {r("PartName"), r("PartMaterial"), r("Qty"), r("JobName"), r("MaterialFormat").ToString})
    End Sub

    <Fact>
    Public Sub AWorkbookReadIsLetGoSoItCanBeSavedAgain()
        Dim d = NewFolder("newwiz")
        ' Both books hold one row with the cells Qty and Part.
        WriteXls(d & "\ORDER8.xls", "Qty", "Part")
        WriteXlsx(d & "\ORDER8.xlsx", {"Qty", "Part"})
        ' After each read the file is opened for ReadWrite; if the reader still held it, File.Open
        ' would throw an IOException and fail the test.
        For Each book In {d & "\ORDER8.xls", d & "\ORDER8.xlsx"}
            Dim wiz = NewWizard(New alraLio.clsData())
            Run("(none)", Sub(f)
                          End Sub, Function() CallOn(wiz, "ImportFile", book))
            Assert.Empty(Messages)
            Assert.Equal(3, Field(Of Object)(wiz, "gdData").DisplayLayout.Bands(0).Columns.Count)
            ' the user saves the workbook again in Excel
            File.Open(book, FileMode.Open, FileAccess.ReadWrite).Dispose()
        Next
    End Sub

    ' An Excel 2.1 worksheet (a bare BIFF2 stream: BOF, one LABEL record per cell of row 1, EOF).
    Private Shared Sub WriteXls(file As String, ParamArray cells() As String)
        Dim b As New List(Of Byte) From {9, 0, 4, 0, 2, 0, &H10, 0}
        For i = 0 To cells.Length - 1
            ' CByte throws OverflowException once 8 plus the text length passes 255, so each cell
            ' is limited to 247 characters; i must stay below 256 for the same reason.
            b.AddRange({4, 0, CByte(8 + cells(i).Length), 0, 0, 0, CByte(i), 0, 0, 0, 0, CByte(cells(i).Length)})
            b.AddRange(Text.Encoding.ASCII.GetBytes(cells(i)))
        Next
        b.AddRange({&HA, 0, 0, 0})
        IO.File.WriteAllBytes(file, b.ToArray())
    End Sub

    ' A one-sheet workbook (Office Open XML) holding the rows as inline strings.
    Private Shared Sub WriteXlsx(file As String, ParamArray rows()() As String)
        ' For rows {"Qty", "Part"} this gives one row r=1 with cells A1 and B1; ChrW(65 + j)
        ' yields single letters, A for j = 0 up to Z for j = 25.
        Dim sheet = String.Concat(rows.Select(Function(r, i) "<row r=""" & (i + 1) & """>" & String.Concat(r.Select(Function(v, j) "<c r=""" & ChrW(65 + j) & (i + 1) & """ t=""inlineStr""><is><t>" & v & "</t></is></c>")) & "</row>"))
        ' The five parts chain together: content types, the root relationship to xl/workbook.xml,
        ' the workbook naming one sheet, and its relationship to worksheets/sheet1.xml, which
        ' holds the rows.
        Dim parts As New Dictionary(Of String, String) From {
            {"[Content_Types].xml", "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/><Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>"},
            {"_rels/.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""xl/workbook.xml""/></Relationships>"},
            {"xl/workbook.xml", "<workbook xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships""><sheets><sheet name=""Sheet1"" sheetId=""1"" r:id=""rId1""/></sheets></workbook>"},
            {"xl/_rels/workbook.xml.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>"},
            {"xl/worksheets/sheet1.xml", "<worksheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main""><sheetData>" & sheet & "</sheetData></worksheet>"}}
        ' Create mode opens the file as new, so the path must not exist yet; the callers write
        ' into fresh folders.
        Using zip = ZipFile.Open(file, ZipArchiveMode.Create)
            For Each p In parts
                ' In Create mode only one entry stream may be open at a time, so each writer is
                ' disposed before the next CreateEntry.
                Using w As New StreamWriter(zip.CreateEntry(p.Key).Open())
                    w.Write(p.Value)
                End Using
            Next
        End Using
    End Sub
End Class
