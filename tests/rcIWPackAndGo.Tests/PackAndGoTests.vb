Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports rcNewDataLayer
Imports Xunit

''' <summary>
''' The Pack-and-Go import (029) as 027's menu joins it (New clsPackAndGo, .Data = Data, StartWizard),
''' on packages built by the rules of 027's packer from jobs in the program's database, unpacked
''' into an empty database and read back through a new clsData.
''' </summary>
<Collection("sql")>
Public Class PackAndGoTests
    Implements IDisposable

    ''' <summary>
    ''' Key of importPAGDefaultValues, which holds the wizard's extract choices as bits; tests that
    ''' touch it save it first and restore it in Finally.
    ''' </summary>
    Private Const AppKey As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA"
    ''' <summary>
    ''' Knowledge drawings: MakeJob writes them here, Pack removes them, and the asserts look for
    ''' them here after an unpack.
    ''' </summary>
    Private Const Know As String = "C:\Router-SELTEVIA\Automation\Knowledge\"
    ''' <summary>
    ''' Packages are written here, and StartWizard makes this the current directory while the wizard
    ''' runs.
    ''' </summary>
    Private Const PagDir As String = "C:\Router-SELTEVIA\Automation\PackAndGo\"
    ''' <summary>
    ''' Title and text of every non-wizard window the timer in StartWizard closes, gathered over all
    ''' StartWizard calls of one test.
    ''' </summary>
    Private ReadOnly Dialogs As New List(Of String)
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test has its own tag; the names of the
    ''' jobs, materials, files and packages it makes carry it, and Dispose matches on it.
    ''' </summary>
    Private ReadOnly t As String = NewTag()

    Public Sub New(fx As SqlFixture)
        ' Part drawings are written under C:\parts and unpacked ones are expected there, so the
        ' folder must exist first.
        Directory.CreateDirectory("C:\parts")
    End Sub

    ''' <summary>Removes the packages, the files the unpacks wrote and what a closed wizard left extracted.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Each pair is a folder and a search pattern; the last, "_~*", catches what unpacks leave
        ' in PagDir under that prefix. GetFileSystemEntries returns files and folders alike, hence
        ' the Exists test.
        For Each d As String() In {({"C:\parts", "*" & t & "*"}), ({Know, "*" & t & "*"}), ({PagDir, "*" & t & "*"}), ({PagDir, "_~*"})}
            For Each f As String In Directory.GetFileSystemEntries(d(0), d(1))
                If Directory.Exists(f) Then Directory.Delete(f, True) Else File.Delete(f)
            Next
        Next
    End Sub

    ''' <summary>A job with a material, two parts with their drawing and knowledge drawing on disk, a tagged and a dynamic variable, and layers.</summary>
    Private Function MakeJob(d As alraLio.clsData, t As String, Optional folder As String = "", Optional partMaterial As String = Nothing) As JobRecord
        ' Both parts share this material, so the package's material list names one MaterialID
        ' twice.
        Dim matId As Long = NewMaterial(d, "Oak " & t, "O" & t)
        Dim job As JobRecord = NewJob(d, "J" & t, folder)
        For n As Integer = 1 To 2
            ' partMaterial changes only the part's material text; MaterialID still points at the
            ' oak, which the renamed-material test relies on.
            Dim p As PartRecord = NewPart(d, job, n, matId, If(partMaterial, "Oak " & t), "0")
            p.KnowDrawPrim = "K" & t & n & ".dwg"
            File.WriteAllText(p.PartName, "part " & n)
            File.WriteAllText(Know & CStr(p.KnowDrawPrim), "knowledge " & n)
            ' Only part 1 gets the tagged variable, which is why the tests look it up on the first
            ' part in PartNum order.
            If n = 1 Then d.TagVar_Functions_InsertNewTaggedVar(New TagVar With {.PartGUId = p.PartGUID, .VarName = "EDGE" & t, .VarValue = "1", .VarFormula = ""})
        Next
        ' The parts and tagged variable are saved here; the dynamic variable and the layers are
        ' added after through their own insert calls.
        d.SaveChanges("test")
        d.DynVar_Functions_Insert_New_DynVar(New DynVar With {.JobGUID = job.JobGUID, .DynVarName = "W" & t, .VarValue = "12"})
        d.InsertNewOutsideLayer(New OutsideLayer With {.LayerName = "OUT" & t, .Priority = 1})
        d.InsertNewIncludedLayer(New IncLayer With {.LayerName = "INC" & t})
        d.InsertNewExcludedeLayer(New ExcLayer With {.LayerName = "EXC" & t})
        Return job
    End Function

    ''' <summary>
    ''' Packs a job by the rules of 027's clsPackNGo (XML mode): each record set as .xml + .xsd in
    ''' ZALNENIXPath\_~..., the packing list (FileName, FileType) with the part and knowledge
    ''' drawings, every file stored with its path less the drive, PackingList.xml/.xsd at the root.
    ''' The drawings are then removed, as on the machine the package goes to.
    ''' </summary>
    Private Function Pack(d As alraLio.clsData, job As JobRecord, pag As String, Optional extra As (File As String, Type As String)() = Nothing) As String
        ' The temp folder's name is "_~" plus a fresh tag; it is deleted once the package is
        ' closed.
        Dim temp As String = "C:\Router-SELTEVIA\Automation\_~" & NewTag()
        Directory.CreateDirectory(temp)
        ' Id is left Nothing on every row added; only FileName and FileType are filled.
        Dim list As New DataTable("dtPackingList")
        list.Columns.Add("Id", GetType(Integer)) : list.Columns.Add("FileName") : list.Columns.Add("FileType") : list.Columns.Add("Delete", GetType(Boolean))
        Dim files As New List(Of String), name As String = job.JobName
        Dim parts As DataRow() = d.ds.Tables("PartRecords").Select("JobGUID = '" & job.JobGUID & "'")
        ' record clones the table's columns, imports the rows the filter selects (an empty filter
        ' selects all), writes data and schema as separate files, queues both for the zip, but
        ' lists only the .xml with its type code.
        Dim record = Sub(table As String, filter As String, file As String, type As String)
                         Dim dt As DataTable = d.ds.Tables(table).Clone
                         For Each r As DataRow In d.ds.Tables(table).Select(filter)
                             dt.ImportRow(r)
                         Next
                         dt.WriteXml(temp & "\" & file & ".xml", XmlWriteMode.IgnoreSchema)
                         dt.WriteXmlSchema(temp & "\" & file & ".xsd", False)
                         files.AddRange({temp & "\" & file & ".xml", temp & "\" & file & ".xsd"})
                         list.Rows.Add(Nothing, temp & "\" & file & ".xml", type)
                     End Sub
        record("JobRecords", "JobGUID = '" & job.JobGUID & "'", name, "JF")
        record("PartRecords", "JobGUID = '" & job.JobGUID & "'", name & "parts", "PR")
        record("DynVars", "JobGUID = '" & job.JobGUID & "'", name & "DynVars", "DV")
        ' For two parts with GUIDs g1 and g2 the filter reads "PartGUID IN ('g1','g2')".
        record("TagVars", "PartGUID IN ('" & String.Join("','", parts.Select(Function(r) r("PartGUID"))) & "')", "TaggedVar1", "TV")
        ' An empty filter puts every layer of the source database into the package, not only this
        ' job's; the multi-job test relies on that.
        record("OutsideLayers", "", name & "OutsideLayer", "OL")
        record("IncLayers", "", name & "IncLayer", "IL")
        record("ExcLayers", "", name & "ExcLayer", "XL")
        record("FolderStructures", "", name & "FolderStructure", "FS")
        ' Both parts have the same MaterialID, so the IN list repeats it, e.g. "MaterialID IN
        ' (7,7)", still selecting one row.
        record("Materials", "MaterialID IN (" & String.Join(",", parts.Select(Function(r) r("MaterialID"))) & ")", name & "MaterialList", "MD")
        record("SystemDefaults", "", "SystemDefault", "SD")
        For Each r As DataRow In parts
            files.Add(CStr(r("PartName"))) : list.Rows.Add(Nothing, r("PartName"), "PF")
            files.Add(Know & CStr(r("KnowDrawPrim"))) : list.Rows.Add(Nothing, Know & CStr(r("KnowDrawPrim")), "KD")
        Next
        For Each e In If(extra, {})
            files.Add(e.File) : list.Rows.Add(Nothing, e.File, e.Type)
        Next
        Dim zip As New rcZip.ZipFile(pag, True, True)
        For Each f As String In files
            ' Listed files go in with True and the packing list with False, the split the summary
            ' above draws between files kept with their path and files at the root.
            zip.Add(f, True)
        Next
        ' The list is written after every row is added, so its own two files are not among its
        ' entries.
        list.WriteXml(temp & "\PackingList.xml", XmlWriteMode.IgnoreSchema)
        list.WriteXmlSchema(temp & "\PackingList.xsd", False)
        zip.Add(temp & "\PackingList.xml", False)
        zip.Add(temp & "\PackingList.xsd", False)
        zip.Close()
        Directory.Delete(temp, True)
        ' The drawings are deleted so that any found afterwards must have come out of the package.
        For Each r As DataRow In parts
            File.Delete(CStr(r("PartName"))) : File.Delete(Know & CStr(r("KnowDrawPrim")))
        Next
        Return pag
    End Function

    ''' <summary>Runs body with a new database made from the install scripts as the default one (DBSettings.xml).</summary>
    Private Sub InEmptyDatabase(body As Action)
        Dim db As String = "PAG" & NewTag()
        ' The original text is kept so Finally can write it back whatever body does.
        Dim settings As String = File.ReadAllText(SqlFixture.Bin & "DBSettings.xml")
        Using cn As New SqlClient.SqlConnection(SqlFixture.Master)
            cn.Open()
            SqlFixture.CreateFromScripts(cn, db)
        End Using
        Try
            ' Both the element text ">Automation<" and the connection string's
            ' "catalog=Automation" are redirected, e.g. to "catalog=PAG" plus the tag; a name
            ' written any other way would keep pointing at the main database.
            File.WriteAllText(SqlFixture.Bin & "DBSettings.xml", settings.Replace(">Automation<", ">" & db & "<").Replace("catalog=Automation", "catalog=" & db))
            body()
        Finally
            File.WriteAllText(SqlFixture.Bin & "DBSettings.xml", settings)
            ' Pooled connections would keep the new database in use, and DROP DATABASE fails while
            ' sessions are open, so the pools are cleared first.
            SqlClient.SqlConnection.ClearAllPools()
            Using cn As New SqlClient.SqlConnection(SqlFixture.Master)
                cn.Open()
                SqlFixture.Exec(cn, "DROP DATABASE [" & db & "]")
            End Using
        End Try
    End Sub

    ''' <summary>027's join: New clsPackAndGo, .Data = Data, StartWizard; Automate unpacks Filename without the dialog, else onShown works the wizard. Other windows must be the dialogs expected.</summary>
    Private Function StartWizard(pag As String, Optional onShown As Action(Of rcIWPackAndGo.frmUnpack) = Nothing, Optional dialogsExpected As String() = Nothing) As String
        Dim target As New alraLio.clsData()
        Dim pang As New rcIWPackAndGo.clsPackAndGo()
        pang.Data = target
        pang.Automate = onShown Is Nothing
        pang.Filename = pag
        ' A Windows Forms Timer ticks on the UI thread, also inside the modal loops the wizard
        ' runs, so the guard acts while StartWizard has not yet returned.
        Dim guard As New Timer With {.Interval = 300}
        AddHandler guard.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                       If TypeOf f Is rcIWPackAndGo.frmUnpack AndAlso onShown IsNot Nothing Then
                                           Dim act = onShown
                                           ' onShown is cleared before act runs, since act's
                                           ' clicks run nested message loops in which later ticks
                                           ' would otherwise call it again.
                                           onShown = Nothing
                                           act(DirectCast(f, rcIWPackAndGo.frmUnpack))
                                       ElseIf Not TypeOf f Is rcIWPackAndGo.frmUnpack Then
                                           ' The text is the private msgbox_text field when the
                                           ' form has one, else the texts of its direct controls
                                           ' joined by spaces; the entry is title, ": ", text, so
                                           ' an untitled box gives ": ..." as the old-format test
                                           ' expects.
                                           Dialogs.Add(f.Text & ": " & If(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f), String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text))))
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        guard.Start()
        Dim cwd As String = Directory.GetCurrentDirectory
        Directory.SetCurrentDirectory(PagDir)   ' the packages' temp folders go where Automate puts them
        ' LastReport is reset so the check after the run sees only reports raised during it.
        rcGlobalExceptionHandler.clsExceptionHandler.LastReport = ""
        Dim sJobGUID As String = pang.StartWizard().sJobGUID
        Directory.SetCurrentDirectory(cwd)
        guard.Dispose()
        target.CloseConn()
        ' Dialogs is never cleared, so in a test that calls StartWizard twice the second
        ' comparison also covers the first call's windows.
        Assert.Equal(If(dialogsExpected, {}), Dialogs)
        Assert.Equal("", rcGlobalExceptionHandler.clsExceptionHandler.LastReport)
        Return sJobGUID
    End Function

    ''' <summary>027's old-format packing of a record set: the first cols columns as a recordset (ConvertToRecordset) saved as .drs, and its packing-list row.</summary>
    Private Shared Sub PackRecordset(rows As DataRow(), cols As Integer, file As String, fileType As String, list As ADODB.Recordset)
        Dim rs As New ADODB.Recordset
        ' Only the first cols columns are taken; any type outside the five mapped cases is stored
        ' as adVarChar.
        For Each c As DataColumn In rows(0).Table.Columns.Cast(Of DataColumn).Take(cols)
            Dim ty As ADODB.DataTypeEnum = ADODB.DataTypeEnum.adVarChar
            Select Case Type.GetTypeCode(c.DataType)
                Case TypeCode.Boolean : ty = ADODB.DataTypeEnum.adBoolean
                Case TypeCode.Int32 : ty = ADODB.DataTypeEnum.adInteger
                Case TypeCode.Int64 : ty = ADODB.DataTypeEnum.adBigInt
                Case TypeCode.Double : ty = ADODB.DataTypeEnum.adDouble
                Case TypeCode.DateTime : ty = ADODB.DataTypeEnum.adDate
            End Select
            rs.Fields.Append(c.ColumnName, ty, 0, ADODB.FieldAttributeEnum.adFldIsNullable)
        Next
        rs.Open()
        For Each r As DataRow In rows
            rs.AddNew()
            For i As Integer = 0 To cols - 1
                ' Values are copied by position, so the first cols columns of each row must be the
                ' ones appended to the recordset.
                rs.Fields(i).Value = r(i)
            Next
        Next
        rs.Update()
        rs.Save(file, ADODB.PersistFormatEnum.adPersistADTG)
        ' Each record set adds one row to the packing list with Delete False, so the list must
        ' already be open.
        list.AddNew() : list.Fields("FileName").Value = file : list.Fields("FileType").Value = fileType : list.Fields("Delete").Value = False : list.Update()
    End Sub

    Private Shared Function KnowledgeRows(f As Form) As IEnumerable(Of DataGridViewRow)
        ' A row counts when its cell 3 reads "Knowledge Drawings"; the tests read and set its tick
        ' in cell 4.
        Return DirectCast(f.Controls("dgPAG"), DataGridView).Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells(3).Value) = "Knowledge Drawings").ToList
    End Function

    <Fact>
    Public Sub UnpacksAJobWithItsPartsMaterialVariablesLayersAndFiles()
        Dim src As New alraLio.clsData()
        Dim job As JobRecord = MakeJob(src, t)
        Dim pag As String = Pack(src, job, PagDir & "J" & t & ".pag")
        src.CloseConn()
        InEmptyDatabase(Sub()
                            ' No onShown, so the run is automated and no dialog may appear.
                            Dim sJobGUID As String = StartWizard(pag)
                            Dim r As New alraLio.clsData()
                            ' The unpacked job gets a new GUID rather than the source's.
                            Assert.NotEqual(job.JobGUID, sJobGUID)
                            Assert.Equal("J" & t & "|Job J" & t, r.Job_Function_GetJobRecordByGUID(sJobGUID).JobName & "|" & r.Job_Function_GetJobRecordByGUID(sJobGUID).JobDescription)
                            Dim mat As Material = r.Material_Function_GetEntity_Using_MatCode("O" & t)
                            Assert.Equal("Oak " & t, mat.MatDesc)
                            ' Parts come back in PartNum order, so the descriptions are Side 1
                            ' then Side 2.
                            Dim parts As PartRecord_List = r.PartRecord_Function_GetAllPartsByJobGUID_InCartKeyOrder(sJobGUID, "PartNum")
                            Assert.Equal({"Side 1", "Side 2"}, parts.Select(Function(p) p.Description).ToArray)
                            Assert.All(parts, Sub(p) Assert.Equal(mat.MaterialID, p.MaterialID))
                            Assert.Equal({"EDGE" & t}, r.TagVar_Functions_GetTaggedVarsByPart(parts(0).PartGUID).Select(Function(v) v.VarName).ToArray)
                            ' Loading the job with its children fills Entity_List_DynamicVariables
                            ' with this job's variables.
                            r.Job_Function_GetJobRecordAndAllChildRecords(sJobGUID, False)
                            Assert.Equal({"W" & t & "=12"}, r.Entity_List_DynamicVariables.Select(Function(v) v.DynVarName & "=" & v.VarValue).ToArray)
                            Assert.Contains(r.Entity_List_OutsideLayers, Function(l) l.LayerName & "" = "OUT" & t)
                            Assert.Contains(r.Entity_List_IncludeLayer, Function(l) l.LayerName & "" = "INC" & t)
                            Assert.Contains(r.Entity_List_ExcludeLayers, Function(l) l.LayerName & "" = "EXC" & t)
                            r.CloseConn()
                            ' Pack deleted the drawings, so these files and their contents show
                            ' that the unpack extracted them.
                            Assert.Equal("part 2", File.ReadAllText("C:\parts\J" & t & "_2.dxf"))
                            Assert.Equal("knowledge 1", File.ReadAllText(Know & "K" & t & "1.dwg"))
                        End Sub)
    End Sub

    ''' <summary>An empty packing list of an old-format (recordset) package.</summary>
    Private Shared Function NewPackingList() As ADODB.Recordset
        ' Each field is a nullable varchar of 200 except Delete, which is boolean.
        Dim list As New ADODB.Recordset
        For Each f As String In {"Id", "FileName", "FileType", "Delete"}
            list.Fields.Append(f, If(f = "Delete", ADODB.DataTypeEnum.adBoolean, ADODB.DataTypeEnum.adVarChar), 200, ADODB.FieldAttributeEnum.adFldIsNullable)
        Next
        list.Open()
        Return list
    End Function

    <Fact>
    Public Sub UnpacksAnOldFormatRecordsetPackage()
        Dim src As New alraLio.clsData()
        Dim job As JobRecord = MakeJob(src, t)
        src.InsertNewWizFormat(New WizFormat With {.FormatName = "WF" & t, .FormatSpec = "S" & t, .MaterialFormat = False})
        src.SaveChanges("test")
        Dim temp As String = "C:\Router-SELTEVIA\Automation\_~" & NewTag(), g As String = job.JobGUID
        Directory.CreateDirectory(temp)
        Dim list As ADODB.Recordset = NewPackingList()
        Dim parts As DataRow() = src.ds.Tables("PartRecords").Select("JobGUID = '" & g & "'")
        ' Each call keeps only the first given number of columns of its table; every .drs then
        ' goes into the package with its path.
        PackRecordset(src.ds.Tables("JobRecords").Select("JobGUID = '" & g & "'"), 86, temp & "\J.drs", "JF", list)
        PackRecordset(parts, 61, temp & "\Jparts.drs", "PR", list)
        PackRecordset(src.ds.Tables("DynVars").Select("JobGUID = '" & g & "'"), 5, temp & "\JDynVars.drs", "DV", list)
        PackRecordset(src.ds.Tables("TagVars").Select("PartGUID = '" & CStr(parts(0)("PartGUID")) & "'"), 6, temp & "\TaggedVar1.drs", "TV", list)
        PackRecordset(src.ds.Tables("WizFormats").Select("FormatName = 'WF" & t & "'"), 3, temp & "\JWizFormats.drs", "IW", list)
        src.CloseConn()
        Dim zip As New rcZip.ZipFile(PagDir & "J" & t & ".pag", True, True)
        ' Paths are rebuilt from the file names, and PackingList.drs is saved only after the loop,
        ' so the loop does not add it and it goes in at the root.
        For Each f As String In Directory.GetFiles(temp)
            zip.Add(temp & "\" & Path.GetFileName(f), True)
        Next
        list.Save(temp & "\PackingList.drs", ADODB.PersistFormatEnum.adPersistADTG)
        zip.Add(temp & "\PackingList.drs", False)
        zip.Close()
        Directory.Delete(temp, True)
        Dim saved As Object = Registry.GetValue(AppKey, "importPAGDefaultValues", Nothing)
        Registry.SetValue(AppKey, "importPAGDefaultValues", (1 << 23) - 1)   ' every kind ticked
        Try
            InEmptyDatabase(Sub()
                                Dim m As New alraLio.clsData()   ' this format takes parts' materials from the database only
                                ' The material is made through a separate clsData that is closed
                                ' before the wizard starts.
                                NewMaterial(m, "Oak " & t, "O" & t)
                                m.CloseConn()
                                Dim sJobGUID As String = StartWizard(PagDir & "J" & t & ".pag")
                                Dim r As New alraLio.clsData()
                                Assert.Equal("J" & t, r.Job_Function_GetJobRecordByGUID(sJobGUID).JobName)
                                r.Job_Function_GetJobRecordAndAllChildRecords(sJobGUID, False)
                                Assert.Equal({"W" & t & "=12"}, r.Entity_List_DynamicVariables.Select(Function(v) v.DynVarName & "=" & v.VarValue).ToArray)
                                Dim p0 As PartRecord = r.PartRecord_Function_GetAllPartsByJobGUID_InCartKeyOrder(sJobGUID, "PartNum")(0)
                                Assert.Equal({"EDGE" & t}, r.TagVar_Functions_GetTaggedVarsByPart(p0.PartGUID).Select(Function(v) v.VarName).ToArray)
                                Assert.Contains(r.Entity_List_WizFormats, Function(w) w.FormatName & "|" & w.FormatSpec = "WF" & t & "|S" & t)
                                r.CloseConn()
                            End Sub)
        Finally
            ' If(saved, 1434623) writes that value back when none was stored before.
            Registry.SetValue(AppKey, "importPAGDefaultValues", If(saved, 1434623))
        End Try
    End Sub

    <Fact>
    Public Sub AnOldFormatPackageBringsPartsWhoseMaterialIsNotInTheDatabaseSayingSoAndKeepsAUncPartPath()
        Dim src As New alraLio.clsData()
        Dim job As JobRecord = MakeJob(src, t)
        Dim temp As String = "C:\Router-SELTEVIA\Automation\_~" & NewTag(), g As String = job.JobGUID
        Directory.CreateDirectory(temp)
        Dim list As ADODB.Recordset = NewPackingList()
        Dim parts As DataRow() = src.ds.Tables("PartRecords").Select("JobGUID = '" & g & "'")
        ' The second part's path becomes a UNC path; after the unpack it must read
        ' "C:\srv\share\J" & t & "_2.dxf", the leading \\ turned into C:\.
        parts(1)("PartName") = "\\srv\share\J" & t & "_2.dxf"
        PackRecordset(src.ds.Tables("JobRecords").Select("JobGUID = '" & g & "'"), 86, temp & "\J.drs", "JF", list)
        PackRecordset(parts, 61, temp & "\Jparts.drs", "PR", list)
        src.CloseConn()
        list.Save(temp & "\PackingList.drs", ADODB.PersistFormatEnum.adPersistADTG)
        Dim zip As New rcZip.ZipFile(PagDir & "J" & t & ".pag", True, True)
        ' Only the job and parts record sets are packed, with the list at the root.
        zip.Add(temp & "\J.drs", True) : zip.Add(temp & "\Jparts.drs", True) : zip.Add(temp & "\PackingList.drs", False)
        zip.Close()
        Directory.Delete(temp, True)
        ' The value is saved and restored although this test does not set it, because the wizard
        ' writes its choices back there.
        Dim saved As Object = Registry.GetValue(AppKey, "importPAGDefaultValues", Nothing)
        Try
            InEmptyDatabase(Sub()   ' the target has no oak
                                Dim msg As String = ": Part Material Oak " & t & " not found. Could not match to original MaterialID -"   ' the 61 columns end before MaterialID
                                ' One message per part is expected, both with the same text.
                                Dim sJobGUID As String = StartWizard(PagDir & "J" & t & ".pag", Nothing, {msg, msg})
                                Dim r As New alraLio.clsData()
                                ' Both parts keep the material text although no material matched.
                                Assert.Equal({"C:\parts\J" & t & "_1.dxf|Oak " & t, "C:\srv\share\J" & t & "_2.dxf|Oak " & t},
                                             r.PartRecord_Function_GetAllPartsByJobGUID_InCartKeyOrder(sJobGUID, "PartNum").Select(Function(p) p.PartName & "|" & p.PartMaterial).ToArray)
                                r.CloseConn()
                            End Sub)
        Finally
            Registry.SetValue(AppKey, "importPAGDefaultValues", If(saved, 1434623))
        End Try
    End Sub

    <Fact>
    Public Sub UnpacksAMultiJobPackageIntoOneFolderNamedAfterIt()
        Dim src As New alraLio.clsData()
        ' A top-level folder: Level 1 with no parent.
        Dim folder As New FolderStructure With {.FolderGUID = Guid.NewGuid.ToString, .FolderName = "Shop" & t, .FolderDesc = "", .CreateDate = Now, .SubordinateTo = "", .Level = 1}
        Assert.True(src.Entity_List_FolderStructures.Add(folder, True).ReturnStatus)
        Dim outer As New rcZip.ZipFile(PagDir & "pag_" & t & ".pag", True, False)
        For Each j As String In {"A", "B"}
            Dim job As JobRecord = MakeJob(src, t & j, folder.FolderGUID)
            ' Each inner package is named JobName_JobGUID.pag; Pack returns that path, and it is
            ' added to the outer package without its path.
            outer.Add(Pack(src, job, PagDir & job.JobName & "_" & job.JobGUID & ".pag"), False)
        Next
        outer.Close()
        src.CloseConn()
        InEmptyDatabase(Sub()
                            StartWizard(PagDir & "pag_" & t & ".pag")
                            Dim r As New alraLio.clsData()
                            ' The top folder is named after the outer package in upper case,
                            ' "pag_" & t becoming "PAG_" & t, and holds Shop & t as its only
                            ' subfolder.
                            Dim top As FolderStructure = r.FolderStructure_Function_GetAllSubordinateTo("").Single(Function(f) f.FolderName & "" = "PAG_" & t)
                            Dim shop As FolderStructure = r.FolderStructure_Function_GetAllSubordinateTo(top.FolderGUID).Single
                            Assert.Equal("Shop" & t, shop.FolderName)
                            Dim jobs As JobRecord_List = r.Job_Function_GetAllJobRecordsByFolderGUID(shop.FolderGUID)
                            Assert.Equal({"J" & t & "A", "J" & t & "B"}, jobs.Select(Function(j) j.JobName).OrderBy(Function(s) s).ToArray)
                            Assert.All(jobs, Sub(j) Assert.Equal(2, r.PartRecord_Function_GetAllPartsByJobGUID_InCartKeyOrder(j.JobGUID, "PartNum").Count))
                            ' both packages list every included layer; each arrives once
                            Assert.Single(r.Entity_List_IncludeLayer, Function(l) l.LayerName & "" = "INC" & t & "A")
                            r.CloseConn()
                        End Sub)
    End Sub

    <Fact>
    Public Sub UnpacksAMultiJobPackageWhoseJobNameHasADot()
        Dim src As New alraLio.clsData()
        Dim folder As New FolderStructure With {.FolderGUID = Guid.NewGuid.ToString, .FolderName = "Shop" & t, .FolderDesc = "", .CreateDate = Now, .SubordinateTo = "", .Level = 1}
        Assert.True(src.Entity_List_FolderStructures.Add(folder, True).ReturnStatus)
        Dim job As JobRecord = MakeJob(src, t & ".5", folder.FolderGUID)   ' its inner package and temp folder take the dotted name
        Dim outer As New rcZip.ZipFile(PagDir & "pag_" & t & ".pag", True, False)
        outer.Add(Pack(src, job, PagDir & job.JobName & "_" & job.JobGUID & ".pag"), False)
        outer.Close()
        src.CloseConn()
        InEmptyDatabase(Sub()
                            StartWizard(PagDir & "pag_" & t & ".pag")
                            Dim r As New alraLio.clsData()
                            Dim top As FolderStructure = r.FolderStructure_Function_GetAllSubordinateTo("").Single(Function(f) f.FolderName & "" = "PAG_" & t)
                            Dim shop As FolderStructure = r.FolderStructure_Function_GetAllSubordinateTo(top.FolderGUID).Single
                            Assert.Equal({"J" & t & ".5"}, r.Job_Function_GetAllJobRecordsByFolderGUID(shop.FolderGUID).Select(Function(j) j.JobName).ToArray)
                            r.CloseConn()
                        End Sub)
    End Sub

    <Fact>
    Public Sub APartWhoseMaterialTextIsNotInTheDatabaseGetsThePackagesMaterialByItsOldID()
        Dim src As New alraLio.clsData()
        ' The parts' material text is "Renamed " & t, which no material has, while their
        ' MaterialID is the oak's.
        Dim job As JobRecord = MakeJob(src, t, "", "Renamed " & t)
        Dim pag As String = Pack(src, job, PagDir & "J" & t & ".pag")
        src.CloseConn()
        InEmptyDatabase(Sub()
                            Dim sJobGUID As String = StartWizard(pag)
                            Dim r As New alraLio.clsData()
                            Dim mat As Material = r.Material_Function_GetEntity_Using_MatCode("O" & t)
                            Assert.True(mat.ReturnStatus)
                            Dim parts As PartRecord_List = r.PartRecord_Function_GetAllPartsByJobGUID_InCartKeyOrder(sJobGUID, "PartNum")
                            Assert.Equal(2, parts.Count)
                            ' Each part ends with the oak's new MaterialID and its text replaced
                            ' by "Oak " & t.
                            Assert.All(parts, Sub(p) Assert.Equal(mat.MaterialID & "|Oak " & t, p.MaterialID & "|" & p.PartMaterial))
                            r.CloseConn()
                        End Sub)
    End Sub

    <Fact>
    Public Sub SelectAllTicksTheRowsTheRegistryDefaultsLeftOut()
        Dim src As New alraLio.clsData()
        Dim pag As String = Pack(src, MakeJob(src, t), PagDir & "J" & t & ".pag")
        src.CloseConn()
        Dim saved As Object = Registry.GetValue(AppKey, "importPAGDefaultValues", Nothing)
        ' Only the 2 bit is cleared; the rest of the value stays as set.
        Registry.SetValue(AppKey, "importPAGDefaultValues", 1434623 And Not 2)   ' knowledge drawings off
        Dim before As Boolean() = Nothing
        Try
            InEmptyDatabase(Sub()
                                StartWizard(pag, Sub(f)
                                                     ' The ticks are read before Select All, showing the
                                                     ' registry value left them off.
                                                     before = KnowledgeRows(f).Select(Function(r) CBool(r.Cells(4).Value)).ToArray
                                                     DirectCast(f.Controls("btnSelectAll"), Button).PerformClick()
                                                     DirectCast(f.Controls("btnUnpack"), Button).PerformClick()
                                                 End Sub)
                            End Sub)
            Assert.Equal({False, False}, before)
            Assert.True(File.Exists(Know & "K" & t & "1.dwg") AndAlso File.Exists(Know & "K" & t & "2.dwg"))
            ' After the unpack the 2 bit is set again, so the ticks chosen were written back.
            Assert.Equal(2, CInt(Registry.GetValue(AppKey, "importPAGDefaultValues", 0)) And 2)
        Finally
            Registry.SetValue(AppKey, "importPAGDefaultValues", If(saved, 1434623))
        End Try
    End Sub

    <Fact>
    Public Sub SelectAllOnAMultiJobPackageUnpacksTheFirstJobWhole()
        Dim src As New alraLio.clsData()
        Dim first As JobRecord = MakeJob(src, t & "A")
        ' A third part on a pine material that the target database will lack.
        Dim pine As PartRecord = NewPart(src, first, 3, NewMaterial(src, "Pine " & t, "P" & t), "Pine " & t, "0")
        pine.KnowDrawPrim = "K" & t & "A3.dwg"
        src.SaveChanges("test")
        File.WriteAllText(pine.PartName, "part 3") : File.WriteAllText(Know & CStr(pine.KnowDrawPrim), "knowledge 3")
        Dim outer As New rcZip.ZipFile(PagDir & "pag_" & t & ".pag", True, False)
        ' The second job is made inline; each job becomes its own inner package.
        For Each job As JobRecord In {first, MakeJob(src, t & "B")}
            outer.Add(Pack(src, job, PagDir & job.JobName & "_" & job.JobGUID & ".pag"), False)
        Next
        outer.Close()
        src.CloseConn()
        InEmptyDatabase(Sub()
                            Dim m As New alraLio.clsData()   ' the target has the oak but not the pine
                            ' MakeJob with tag t & "A" names the oak "Oak " & t & "A", code "O" &
                            ' t & "A".
                            NewMaterial(m, "Oak " & t & "A", "O" & t & "A")
                            m.CloseConn()
                            StartWizard(PagDir & "pag_" & t & ".pag", Sub(f)
                                                                          DirectCast(f.Controls("btnSelectAll"), Button).PerformClick()
                                                                          DirectCast(f.Controls("btnUnpack"), Button).PerformClick()
                                                                      End Sub)
                            Dim r As New alraLio.clsData()
                            Dim top As FolderStructure = r.FolderStructure_Function_GetAllSubordinateTo("").Single(Function(f) f.FolderName & "" = "PAG_" & t)
                            ' With no folder given to MakeJob, the jobs sit directly under the top
                            ' folder.
                            Dim job As JobRecord = r.Job_Function_GetAllJobRecordsByFolderGUID(top.FolderGUID).Single(Function(j) j.JobName & "" = "J" & t & "A")
                            Dim parts As PartRecord_List = r.PartRecord_Function_GetAllPartsByJobGUID_InCartKeyOrder(job.JobGUID, "PartNum")
                            Assert.Equal({"Side 1|Oak " & t & "A", "Side 2|Oak " & t & "A", "Side 3|Pine " & t}, parts.Select(Function(p) p.Description & "|" & p.PartMaterial).ToArray)
                            ' The pine material, absent from the target before, was created by the
                            ' unpack.
                            Assert.True(r.Material_Function_GetEntity_Using_MatCode("P" & t).ReturnStatus)
                            Assert.Equal({"EDGE" & t & "A"}, r.TagVar_Functions_GetTaggedVarsByPart(parts(0).PartGUID).Select(Function(v) v.VarName).ToArray)
                            r.Job_Function_GetJobRecordAndAllChildRecords(job.JobGUID, False)
                            Assert.Equal({"W" & t & "A=12"}, r.Entity_List_DynamicVariables.Select(Function(v) v.DynVarName & "=" & v.VarValue).ToArray)
                            r.CloseConn()
                            Assert.Equal("part 3", File.ReadAllText("C:\parts\J" & t & "A_3.dxf"))
                        End Sub)
    End Sub

    <Fact>
    Public Sub ExtractChoicesAreKeptInTheRegistryForTheNextPackage()
        Dim src As New alraLio.clsData()
        Dim pag As String = Pack(src, MakeJob(src, t), PagDir & "J" & t & ".pag")
        src.CloseConn()
        Dim saved As Object = Registry.GetValue(AppKey, "importPAGDefaultValues", Nothing)
        Registry.SetValue(AppKey, "importPAGDefaultValues", 1434623)
        Try
            InEmptyDatabase(Sub()
                                StartWizard(pag, Sub(f)
                                                     For Each row As DataGridViewRow In KnowledgeRows(f)
                                                         ' Unticking the knowledge rows makes the unpack skip
                                                         ' those drawings.
                                                         row.Cells(4).Value = False
                                                     Next
                                                     DirectCast(f.Controls("btnUnpack"), Button).PerformClick()
                                                 End Sub)
                            End Sub)
            Assert.False(File.Exists(Know & "K" & t & "1.dwg"))
            ' The 2 bit cleared shows the unticked choice was saved.
            Assert.Equal(0, CInt(Registry.GetValue(AppKey, "importPAGDefaultValues", 0)) And 2)
            Dim nextTime As Boolean() = Nothing
            ' This second run is outside InEmptyDatabase, so it uses the default database; it
            ' closes with btnClose without unpacking, and only the initial ticks are read.
            StartWizard(pag, Sub(f)
                                 nextTime = KnowledgeRows(f).Select(Function(r) CBool(r.Cells(4).Value)).ToArray
                                 DirectCast(f.Controls("btnClose"), Button).PerformClick()
                             End Sub)
            Assert.Equal({False, False}, nextTime)
        Finally
            Registry.SetValue(AppKey, "importPAGDefaultValues", If(saved, 1434623))
        End Try
    End Sub

End Class
