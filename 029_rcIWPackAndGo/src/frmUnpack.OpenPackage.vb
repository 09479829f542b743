Imports System.IO
Imports System.IO.Compression
Imports rcNewDataLayer

Partial Public Class frmUnpack
    Inherits System.Windows.Forms.Form

    ''' <summary>The package last opened; its folder is what StartWizard hands back.</summary>
    Public sLastPAGFileOpenLocation As String = ""
    Private strJobName As String = ""
    Private NewJobName As String
    Private dtUnPackingList, dtMatData, dtMatCrossRef As DataTable
    Private rsUnPackingList, rsMatData, rsMatCrossRef As ADODB.Recordset

    Public Sub New()
        InitializeComponent()
        importDefaults = New clsImportPAGDefaults
        importMaterialMap = New List(Of MaterialMapping)
        sTempFolder = New String() {""}
        dtPackingList = New DataTable() {Nothing}
        frmReplaceAll.bReplaceAll = False
        ' Registry.GetValue returns Nothing when the key itself is absent, and "C:\" when only the
        ' value is absent, so the If covers the first case.
        cboLocalDrives.Text = CStr(If(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "PackNGoDefaultDrive", "C:\"), "C:\"))
        If dbData IsNot Nothing Then
            mbRenameLayers = objCommonSettings.CheckBooleanNull(dbData.SysDef.RenameLayers)
            ' Appending "" turns a null setting into "", and Val of "" gives 0.
            miSmallArea = CInt(Val(dbData.SysDef.SmallArea & ""))
        End If
    End Sub

    Private Sub frmUnpack_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The Unpack button is enabled only when rows were loaded, for example by a cmdPackPre
        ' call before the form was shown.
        btnUnpack.Enabled = dgPAG.RowCount > 0
    End Sub

    ''' <summary>Shows the wizard; the open dialog starts in psLocation until a package is opened.</summary>
    Public Sub ShowMe(ByVal psLocation As String)
        ' The trailing backslash makes Path.GetDirectoryName in btnOpen_Click return the folder
        ' itself: "D:\Jobs" becomes "D:\Jobs\", whose directory is "D:\Jobs". Without it the
        ' dialog would start in "D:\". Only the first call sets the location; after a package is
        ' opened, that package's path is kept.
        If sLastPAGFileOpenLocation = "" Then sLastPAGFileOpenLocation = psLocation.TrimEnd("\"c) & "\"
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Loads a package into the grid. A package holding other .pag files (one per job) is
    ''' extracted to temp folder 0 and each inner package is loaded with its own packing list
    ''' (list i, folder i + 1); a single package uses list 0 and folder 0.
    ''' </summary>
    Public Sub cmdPackPre(ByVal psFileName As String)
        Dim sEntries As List(Of String) = ListPackageEntries(psFileName)
        ' Only entry names are compared, ignoring case, so "Job1.PAG" and "job1.pag" both count as
        ' inner packages.
        Dim sInner() As String = sEntries.FindAll(Function(s) s.ToUpper.EndsWith(".PAG")).ToArray
        Dim nFirstRow As Integer
        sLastPAGFileOpenLocation = psFileName
        mstrFileName = psFileName
        bMultiPAG = sInner.Length > 0
        dgPAG.Rows.Clear()
        ' ReDim without Preserve discards earlier folders and lists. With three inner packages,
        ' both arrays get indexes 0 to 3. A single package gets index 0 only.
        ReDim sTempFolder(sInner.Length)
        ReDim dtPackingList(sInner.Length)
        TempFolderIndex = 0
        PackingListIndex = 0
        If bMultiPAG Then
            ' The folder name is built from the current date and time with separators removed,
            ' plus the package name. It has no drive, so it resolves against the process's current
            ' directory.
            sTempFolder(0) = "_~" & Replace(CStr(Today), "/", "") & Replace(Replace(CStr(TimeOfDay), ":", ""), " ", "") & "\" & Path.GetFileNameWithoutExtension(psFileName)
            zipFile = New rcZip.ZipFile(psFileName, False, True)
            Try
                ' Finally closes the archive even when extraction throws. The exception still
                ' reaches the caller, and btnOpen_Click reports it.
                zipFile.ExtractAll(sTempFolder(0))
            Finally
                zipFile.Close()
            End Try
            For i As Integer = 1 To sInner.Length
                ' Both indexes are set before cmdPack, so TagGridRows stamps the new rows with
                ' list i - 1.
                TempFolderIndex = i
                PackingListIndex = i - 1
                ' bXMLFormat is one field. After the loop it holds the last inner package's value,
                ' and dgPAG_CellValueChanged and LoadMaterialData read that value.
                bXMLFormat = ListPackageEntries(sTempFolder(0) & "\" & sInner(i - 1)).Exists(Function(s) s.ToUpper = "PACKINGLIST.XML")
                cmdPack(sTempFolder(0) & "\" & sInner(i - 1))
                TagGridRows(nFirstRow)
                ' The next package's rows are tagged from this count. For example, if the first
                ' package adds 4 rows, tagging for the second starts at row 4.
                nFirstRow = dgPAG.RowCount
            Next
        Else
            bXMLFormat = sEntries.Exists(Function(s) s.ToUpper = "PACKINGLIST.XML")
            cmdPack(psFileName)
            TagGridRows(0)
        End If
        btnUnpack.Enabled = dgPAG.RowCount > 0
    End Sub

    Private Function ListPackageEntries(ByVal psFileName As String) As List(Of String)
        Dim sEntries As New List(Of String)
        ' Disposing the archive also disposes the file stream opened here, so the package file is
        ' not left locked.
        Using oArchive As New ZipArchive(File.OpenRead(psFileName), ZipArchiveMode.Read)
            For Each oEntry As ZipArchiveEntry In oArchive.Entries
                ' Name is the file name without the folder, so entries in subfolders are listed by
                ' their bare name.
                sEntries.Add(oEntry.Name)
            Next
        End Using
        Return sEntries
    End Function

    ''' <summary>Marks the grid rows from nFirstRow on with the packing list they came from.</summary>
    Private Sub TagGridRows(ByVal nFirstRow As Integer)
        For r As Integer = nFirstRow To dgPAG.RowCount - 1
            dgPAG.Rows(r).Tag = PackingListIndex
        Next
    End Sub

    Private Sub btnOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpen.Click
        Try
            Using dlgOpen As New OpenFileDialog
                dlgOpen.Filter = "Pack and Go files (*.pag)|*.pag|All files (*.*)|*.*"
                ' Once a package has been opened, the location holds its file path, so the dialog
                ' reopens in that package's folder.
                dlgOpen.InitialDirectory = Path.GetDirectoryName(sLastPAGFileOpenLocation)
                If dlgOpen.ShowDialog(Me) = DialogResult.OK Then cmdPackPre(dlgOpen.FileName)
            End Using
        Catch ex As Exception
            ' The grid may already hold rows from packages loaded before the error.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, True, ""))
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub chkForceImport_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkForceImport.CheckedChanged
        ' LoadPartData reads forceImport and moves part paths to the selected drive even when
        ' their own drive exists.
        forceImport = chkForceImport.Checked
    End Sub

    Private Sub dgPAG_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgPAG.CurrentCellDirtyStateChanged
        ' Committing at once makes a check-box click raise CellValueChanged straight away, rather
        ' than when the cell loses focus.
        If dgPAG.IsCurrentCellDirty Then dgPAG.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    ''' <summary>A ticked or cleared Extract cell is carried to the packing-list row of the same ID.</summary>
    Private Sub dgPAG_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgPAG.CellValueChanged
        ' Column 4 is the Extract check box and column 5 holds the packing-list ID. Only XML
        ' packages have DataTable packing lists to update.
        If e.ColumnIndex <> 4 OrElse e.RowIndex < 0 OrElse Not bXMLFormat Then Exit Sub
        If dgPAG.Rows(e.RowIndex).Tag Is Nothing Then Exit Sub
        For Each row As DataRow In dtPackingList(CInt(dgPAG.Rows(e.RowIndex).Tag)).Select("ID = " & CInt(dgPAG(5, e.RowIndex).Value))
            row("Extract") = CBool(dgPAG(4, e.RowIndex).Value)
        Next
    End Sub

    ''' <summary>Recordset form of the system-default row: its values, in column order, as a DataRow.</summary>
    Private Sub UpdateSystemDefaultFromDataRow(ByRef row As ADODB.Fields)
        ' The DataRow is never added to dtRow. It only carries the field values, by position, to
        ' the DataRow overload, so the column names do not matter.
        Dim dtRow As New DataTable
        For i As Integer = 0 To row.Count - 1
            dtRow.Columns.Add("Column" & i, GetType(Object))
        Next
        Dim drRow As DataRow = dtRow.NewRow
        For i As Integer = 0 To row.Count - 1
            drRow(i) = row(i).Value
        Next
        UpdateSystemDefaultFromDataRow(drRow)
    End Sub

    ''' <summary>
    ''' Imports the material lists (MD) of the current packing list. Each material is matched in the
    ''' database by description, then by code; one not found is inserted when its row is ticked.
    ''' Every match fills importMaterialMap (package MaterialID to the MaterialID here), which the
    ''' part import uses for parts whose material text matches no material.
    ''' </summary>
    Private Sub LoadMaterialData()
        ' MaterialData becomes True only when at least one MD row is ticked. The map is rebuilt on
        ' each call.
        importDefaults.MaterialData = False
        importMaterialMap = New List(Of MaterialMapping)
        Try
            If Not bXMLFormat Then Exit Sub
            Dim dt As DataTable = dtPackingList(PackingListIndex)
            lblMaterialProgress.Visible = True
            lblMaterialProgress.Text = "Loading Materials"
            Application.DoEvents()
            ' The loop walks backwards because each MD row is removed at the bottom of the loop.
            For r As Integer = dt.Rows.Count - 1 To 0 Step -1
                If dt.Rows(r)("FileType") = "MD" Then
                    Dim bExtract As Boolean = objCommonSettings.CheckBooleanNull(dt.Rows(r)("Extract"))
                    If bExtract Then importDefaults.MaterialData = True
                    ' The first three characters of the listed name are dropped, and the rest is a
                    ' file in the current temp folder.
                    Dim sFile As String = CombineInTempFolder(sTempFolder(TempFolderIndex), Mid(CStr(dt.Rows(r)("FileName")), 4))
                    Dim dsFile As New DataSet
                    dsFile.ReadXmlSchema(Replace(sFile, ".xml", ".xsd"))
                    dsFile.ReadXml(sFile)
                    ' dtMatData is replaced for each MD file, so it holds only the last file read.
                    dtMatData = dsFile.Tables(0).Copy
                    For Each row As DataRow In dtMatData.Rows
                        Dim objMaterial As New Material
                        GetMaterialFromDataRow(objMaterial, row)
                        Dim objFound As Material = dbData.Material_Function_GetEntity_Using_BothCodeAndDesc(objMaterial.MatDesc)
                        If Not objFound.ReturnStatus Then objFound = dbData.Material_Function_GetEntity_Using_MatCode(objMaterial.MatCode)
                        ' A material is inserted only for a ticked file. It is then fetched again
                        ' by description to get the MaterialID it received here.
                        If Not objFound.ReturnStatus AndAlso bExtract Then
                            Dim rv = dbData.Material_Function_Get_All_Materials(rc_wcf_RemoteCommAPI.clsGlobalEnums.enumMatSortOrder.MatDesc_Ascending).Add(objMaterial, True)
                            ' If the insert fails, the lookup after it fails too, so no mapping is
                            ' added for this material.
                            If Not rv.ReturnStatus Then MsgBox(rv.ReturnStatusMessage)
                            objFound = dbData.Material_Function_GetEntity_Using_BothCodeAndDesc(objMaterial.MatDesc)
                        End If
                        If objFound.ReturnStatus Then
                            ' ImportMaterialID is the package's ID. ImportMatDesc holds the local
                            ' description, which LoadPartData copies onto parts matched by ID.
                            importMaterialMap.Add(New MaterialMapping With {.ImportMaterialID = row("MaterialID"), .NewMaterialID = objFound.MaterialID, .ImportMatDesc = objFound.MatDesc})
                        End If
                    Next
                    ' Every MD row is removed, ticked or not, so later steps never see material
                    ' files.
                    dt.Rows.RemoveAt(r)
                End If
            Next
        Catch ex As Exception
            ' An error stops the remaining files. Materials already inserted stay in the database,
            ' and the map keeps the entries added so far.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try
    End Sub

End Class
