Partial Public Class frmUnpack
    Inherits System.Windows.Forms.Form

#Region "Properties & Fields"

#Region "Variables"

#End Region

#End Region

#Region "Subs & Functions"
    ''' <summary>
    ''' Copies one settings row from an unpacked package into dbData.SysDef, one setting per column,
    ''' with column positions taken in turn from a new clsColumnCounter. Six folder paths, plus
    ''' ShapeDoneFolder further down, can be moved onto the drive chosen in cboLocalDrives when
    ''' their stored drive is missing or forceImport is set. The completed-shapes folder is then
    ''' created on disk when absent. Most other settings go through the matching converter method
    ''' with a trailing underscore, given either the cell or Nothing when the row is too short. No
    ''' line names its column, so the order of these statements is the column layout the method
    ''' expects.
    ''' </summary>
    Private Sub UpdateSystemDefaultFromDataRow(ByRef row As DataRow)

        ' A new counter on each call, so no column position carries over from an earlier row.
        Dim oColumnCounter As New rc_wcf_RemoteCommAPI.clsColumnCounter

        ' This is the only read passing True and nColumnCountAdjustment + 1, and it has no length
        ' guard. A row too short for AcadLoc throws before any other setting is assigned.
        dbData.SysDef.AcadLoc = dbData.SysDef.AcadLoc_(row.Item(oColumnCounter.ColumnCounter(True, nColumnCountAdjustment + 1, False)))
        ' From here on, most settings use this guard so that a package from a shorter table still
        ' imports, with Nothing for the missing settings.
        dbData.SysDef.RcimLoc = dbData.SysDef.RcimLoc_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))

        ' Folder paths are read without the length guard, so a row too short for them throws
        ' rather than falling back. When the stored path's drive letter is not present here, or
        ' forceImport is set, its first two characters are replaced by the selected drive.
        ' Example: a stored C:\Work\Dwg with D:\ selected becomes D:\Work\Dwg. Or evaluates both
        ' sides, so doesDriveExist and its counter call still run when forceImport is set.
        If Not doesDriveExist(Mid(row.Item(oColumnCounter.ColumnCounter(False, 0, False)), 1, 1)) Or forceImport Then
            ' Relocated branch: Mid(cboLocalDrives.Text, 1, 2) keeps only the first two characters
            ' of the combo text, so an entry such as E:\ (Data) still yields E:. Mid(..., 3) drops
            ' the stored drive letter and colon but keeps the leading backslash.
            dbData.SysDef.KnwDwgDir = Mid(cboLocalDrives.Text, 1, 2) & Mid(row.Item(oColumnCounter.ColumnCounter(False, 0, True)), 3)
        Else
            ' Kept branch: the stored value is assigned as read, with no converter method in
            ' between, unlike the guarded settings further down.
            dbData.SysDef.KnwDwgDir = row.Item(oColumnCounter.ColumnCounter(False, 0, True))
        End If
        ' Same drive rule as KnwDwgDir. The drive letter is tested on the stored value, not on the
        ' already assigned KnwDwgDir.
        If Not doesDriveExist(Mid(row.Item(oColumnCounter.ColumnCounter(False, 0, False)), 1, 1)) Or forceImport Then
            ' In each drive block the test reads through a call whose last argument is False, and
            ' the assigned value through one whose last argument is True. This is the reverse of
            ' the pairing in the guarded lines below, so the two forms should not be swapped
            ' without checking what ColumnCounter does with that flag.
            dbData.SysDef.DOITFileDir = Mid(cboLocalDrives.Text, 1, 2) & Mid(row.Item(oColumnCounter.ColumnCounter(False, 0, True)), 3)
        Else
            ' Each drive block makes exactly two counter calls whichever branch runs. The branch
            ' chosen for DOITFileDir therefore cannot shift the column used for GCodeFileDir.
            dbData.SysDef.DOITFileDir = row.Item(oColumnCounter.ColumnCounter(False, 0, True))
        End If
        ' doesDriveExist receives only the first character of the stored path, such as C from
        ' C:\Cam, without the colon.
        If Not doesDriveExist(Mid(row.Item(oColumnCounter.ColumnCounter(False, 0, False)), 1, 1)) Or forceImport Then
            ' Worked case: a stored G:\Cam\Out with forceImport set and E:\ selected becomes
            ' E:\Cam\Out even if G: exists, since forceImport alone selects this branch.
            dbData.SysDef.GCodeFileDir = Mid(cboLocalDrives.Text, 1, 2) & Mid(row.Item(oColumnCounter.ColumnCounter(False, 0, True)), 3)
        Else
            dbData.SysDef.GCodeFileDir = row.Item(oColumnCounter.ColumnCounter(False, 0, True))
        End If
        If Not doesDriveExist(Mid(row.Item(oColumnCounter.ColumnCounter(False, 0, False)), 1, 1)) Or forceImport Then
            ' Mid counts from 1, so Mid(path, 3) starts just after the colon. A stored value of
            ' only C: would become just the selected drive's two characters.
            dbData.SysDef.DefaultSCNDir = Mid(cboLocalDrives.Text, 1, 2) & Mid(row.Item(oColumnCounter.ColumnCounter(False, 0, True)), 3)
        Else
            dbData.SysDef.DefaultSCNDir = row.Item(oColumnCounter.ColumnCounter(False, 0, True))
        End If
        If Not doesDriveExist(Mid(row.Item(oColumnCounter.ColumnCounter(False, 0, False)), 1, 1)) Or forceImport Then
            ' A null cell in one of these path columns arrives as DBNull, and the string
            ' conversion Mid needs rejects it. The test then throws before either branch runs,
            ' with no fallback as the guarded settings have.
            dbData.SysDef.DefaultDWGDir = Mid(cboLocalDrives.Text, 1, 2) & Mid(row.Item(oColumnCounter.ColumnCounter(False, 0, True)), 3)
        Else
            dbData.SysDef.DefaultDWGDir = row.Item(oColumnCounter.ColumnCounter(False, 0, True))
        End If
        If Not doesDriveExist(Mid(row.Item(oColumnCounter.ColumnCounter(False, 0, False)), 1, 1)) Or forceImport Then
            ' Last of the six plain drive blocks. Together they make twelve counter calls before
            ' the guarded run at OutsideNestLayers begins.
            dbData.SysDef.DefaultDXFDir = Mid(cboLocalDrives.Text, 1, 2) & Mid(row.Item(oColumnCounter.ColumnCounter(False, 0, True)), 3)
        Else
            dbData.SysDef.DefaultDXFDir = row.Item(oColumnCounter.ColumnCounter(False, 0, True))
        End If

        ' Same guard as RcimLoc. If the counter's check value plus 2 exceeds the row's item count,
        ' Nothing is passed to the setter's converter instead of reading a column. If's
        ' short-circuiting means the False call is then never made. Example: a check value of 40
        ' needs a row of at least 42 items.
        dbData.SysDef.OutsideNestLayers = dbData.SysDef.OutsideNestLayers_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        ' The length test is made per setting, not once for the row. Each guarded setting from
        ' here to DefMatNewMaterials decides on its own whether to read a cell or pass Nothing.
        dbData.SysDef.DOITLayers = dbData.SysDef.DOITLayers_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.StartPointShiftLayers = dbData.SysDef.StartPointShiftLayers_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        ' The matching method with a trailing underscore on dbData.SysDef decides what the setting
        ' becomes for Nothing, for DBNull or for a cell of an unexpected type. This line only
        ' chooses what to hand it.
        dbData.SysDef.ZALNENIXPath = dbData.SysDef.ZALNENIXPath_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        ' The +2 margin applies to the value returned by the True call, not to the index returned
        ' by the reading call. The two numbers come from separate calls.
        dbData.SysDef.ZALNENIXVersion = dbData.SysDef.ZALNENIXVersion_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.ZALNENIXFullVersion = dbData.SysDef.ZALNENIXFullVersion_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        ' Worked case for the guard: with 60 items in the row, a check value of 58 gives 60, which
        ' passes, and the cell is read. A check value of 59 gives 61, which exceeds 60, so Nothing
        ' is passed.
        dbData.SysDef.DataBasePath = dbData.SysDef.DataBasePath_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.LabelFile = dbData.SysDef.LabelFile_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        ' A missing column never throws on these lines. A short row shows only as Nothing reaching
        ' the converter, so the setting takes whatever the converter makes of that.
        dbData.SysDef.SmallArea = dbData.SysDef.SmallArea_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.GCodeExt = dbData.SysDef.GCodeExt_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        ' row.Item returns a null cell as DBNull, not Nothing. A present but empty column and a
        ' missing column therefore reach the converter as two different inputs.
        dbData.SysDef.IsOldFormat = dbData.SysDef.IsOldFormat_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.ScrapManagement = dbData.SysDef.ScrapManagement_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.WmfFile = dbData.SysDef.WmfFile_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.RenameLayers = dbData.SysDef.RenameLayers_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.MeasurementSystem = dbData.SysDef.MeasurementSystem_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.DefaultMaterial = dbData.SysDef.DefaultMaterial_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.DefaultInQueue = dbData.SysDef.DefaultInQueue_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.DefaultOutQueue = dbData.SysDef.DefaultOutQueue_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.DefaultStaticQueue = dbData.SysDef.DefaultStaticQueue_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.DefaultQty = dbData.SysDef.DefaultQty_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.NameSpace1 = dbData.SysDef.NameSpace1_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.NameSpace2 = dbData.SysDef.NameSpace2_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.NameSpace3 = dbData.SysDef.NameSpace3_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.NameSpace4 = dbData.SysDef.NameSpace4_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.NameSpace5 = dbData.SysDef.NameSpace5_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.AxesIdentifier = dbData.SysDef.AxesIdentifier_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.UseDelimiter = dbData.SysDef.UseDelimiter_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.DelimiterStandard = dbData.SysDef.DelimiterStandard_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.DelimiterOther = dbData.SysDef.DelimiterOther_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.MatAttrib1 = dbData.SysDef.MatAttrib1_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.MatAttrib2 = dbData.SysDef.MatAttrib2_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.MatAttrib3 = dbData.SysDef.MatAttrib3_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.MatAttrib4 = dbData.SysDef.MatAttrib4_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.MatAttrib5 = dbData.SysDef.MatAttrib5_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.MatAttrib6 = dbData.SysDef.MatAttrib6_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.MatAttrib7 = dbData.SysDef.MatAttrib7_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.MatAttrib8 = dbData.SysDef.MatAttrib8_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.MatAttrib9 = dbData.SysDef.MatAttrib9_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.MatAttrib10 = dbData.SysDef.MatAttrib10_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        ' The ShapeDoneFolder block that follows has no length guard. A row too short for it
        ' throws there after the guarded settings above have already been assigned, some possibly
        ' from Nothing.
        dbData.SysDef.TurnOffThoughtBubbleHelp = dbData.SysDef.TurnOffThoughtBubbleHelp_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        ' ShapeDoneFolder must be set, and moved if needed, before the existence check below, so
        ' that the folder gets created on the drive actually used.
        If Not doesDriveExist(Mid(row.Item(oColumnCounter.ColumnCounter(False, 0, False)), 1, 1)) Or forceImport Then
            dbData.SysDef.ShapeDoneFolder = Mid(cboLocalDrives.Text, 1, 2) & Mid(row.Item(oColumnCounter.ColumnCounter(False, 0, True)), 3)
        Else
            dbData.SysDef.ShapeDoneFolder = row.Item(oColumnCounter.ColumnCounter(False, 0, True))
        End If
        ' Creates the completed-shapes folder when missing. If creation fails, the exception
        ' leaves ShapeDone and every setting after it unassigned from this row, while the settings
        ' above are already changed.
        If Not My.Computer.FileSystem.DirectoryExists(dbData.SysDef.ShapeDoneFolder) Then
            ' CreateDirectory also creates any missing parent folders, so a path such as
            ' E:\Jobs\Done\Shapes is made in one call. An existing folder is skipped by the test
            ' above.
            My.Computer.FileSystem.CreateDirectory(dbData.SysDef.ShapeDoneFolder)
        End If

        ' This read continues the column sequence after ShapeDoneFolder. The folder creation above
        ' makes no counter call, so the column position is unaffected by it.
        dbData.SysDef.ShapeDone = dbData.SysDef.ShapeDone_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        ' AutoNestPartsPath gets no drive rewrite like the folder blocks. Any change to a path on
        ' a missing drive is left to its converter.
        dbData.SysDef.AutoNestPartsPath = dbData.SysDef.AutoNestPartsPath_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.OutsideLayerPrefix = dbData.SysDef.OutsideLayerPrefix_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.EnableTiaraSS = dbData.SysDef.EnableTiaraSS_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.EnableMaterialHandling = dbData.SysDef.EnableMaterialHandling_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.EnableGCodeScanning = dbData.SysDef.EnableGCodeScanning_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        ' DefaultPrinter is copied from the source row without being checked against this machine.
        ' Nothing here tests that it exists locally.
        dbData.SysDef.DefaultPrinter = dbData.SysDef.DefaultPrinter_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.AutoPrintLimitCheckRpt = dbData.SysDef.AutoPrintLimitCheckRpt_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.IncludeDynVars = dbData.SysDef.IncludeDynVars_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.EnablePartPreview = dbData.SysDef.EnablePartPreview_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.MatDescCode = dbData.SysDef.MatDescCode_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        ' WindowWidth, WindowHeight and the three layout sizes after them are fed in this order. A
        ' row with these columns in another order would give them each other's values, with no
        ' error.
        dbData.SysDef.WindowWidth = dbData.SysDef.WindowWidth_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.WindowHeight = dbData.SysDef.WindowHeight_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.lvJobsHeight = dbData.SysDef.lvJobsHeight_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.dgPartsHeight = dbData.SysDef.dgPartsHeight_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.SplitContainerDistance = dbData.SysDef.SplitContainerDistance_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        ' A converter that throws at any line stops the method there. Every earlier setting keeps
        ' the value already assigned from this row, every later one is left untouched, and nothing
        ' here rolls back.
        dbData.SysDef.PAGMaterials = dbData.SysDef.PAGMaterials_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.ContinuousJobId = dbData.SysDef.ContinuousJobId_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        ' The four Subfolder settings are only assigned. Unlike ShapeDoneFolder, no folder is
        ' created for them here.
        dbData.SysDef.SubfolderCodeSingleDWGs = dbData.SysDef.SubfolderCodeSingleDWGs_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.SubfolderLabels = dbData.SysDef.SubfolderLabels_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.SubfolderNestedDWGS = dbData.SysDef.SubfolderNestedDWGS_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.SubfolderReports = dbData.SysDef.SubfolderReports_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.DefaultImpWizard = dbData.SysDef.DefaultImpWizard_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        dbData.SysDef.ShowPartProperties = dbData.SysDef.ShowPartProperties_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        ' A new setting belongs at the point its column takes in the packed row. Inserting a line
        ' before this one shifts every later setting by one column.
        dbData.SysDef.TouchNPrintLabel = dbData.SysDef.TouchNPrintLabel_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))
        ' Last column read. A row with extra trailing columns is accepted, since nothing checks
        ' that all items were used.
        dbData.SysDef.DefMatNewMaterials = dbData.SysDef.DefMatNewMaterials_(If((oColumnCounter.ColumnCounter(False, 0, True) + 2) <= row.ItemArray.Length, row.Item(oColumnCounter.ColumnCounter(False, 0, False)), Nothing))

    End Sub

#End Region

End Class
