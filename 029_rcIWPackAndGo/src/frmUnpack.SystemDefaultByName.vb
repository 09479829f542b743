' Loads one system-defaults DataRow into the shared dbData.SysDef settings object. Most columns
' pass through the member of the same name with a trailing underscore, and the result is assigned
' to the plain property. Folder columns are checked against the drives present on this machine.
' When the drive is missing, or forceImport is set, the stored drive prefix is replaced with the
' one chosen in cboLocalDrives. The caller must set cboLocalDrives and forceImport first, because
' they decide every remapped path.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports rcIWPackAndGo.ModuleRUSURE
Imports rcIWPackAndGo.ModuleJobFunctions
Imports rcZip
Imports rc_wcf_RemoteCommAPI


Partial Public Class frmUnpack
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads every named column from row and never writes back to it. A column name absent from the
    ''' row's table makes row.Item throw ArgumentException, and a DBNull in a folder column makes
    ''' CStr throw InvalidCastException. Either one stops the copy partway, leaving SysDef partly
    ''' updated.
    ''' </summary>
    Private Sub UpdateSystemDefaultByColumnName(ByRef row As DataRow)
        'IF DATABASE PATH vb999 THEN LOOK FOR DATABASES ON EACH DRIVE
        '    * SEE WHAT DRIVES EXIST AND WHAT PATH fOLDERS EXIST

        dbData.SysDef.AcadLoc = dbData.SysDef.AcadLoc_(row.Item("AcadLoc"))
        dbData.SysDef.RcimLoc = dbData.SysDef.RcimLoc_(row.Item("RcimLoc"))

        ' VB's Or does not short-circuit, so DoesDriveExist runs even when forceImport is True.
        ' This check passes the whole stored string, while the folder checks below pass only its
        ' first character.
        If Not DoesDriveExist(CStr(row("KnwDwgDir"))) Or forceImport Then
            ' Mid is 1-based, so the first two characters of the combo text are kept and the
            ' stored path's first two are dropped. Example: combo "D:\" and stored "C:\Jobs\Dwg"
            ' give "D:" & "\Jobs\Dwg" = "D:\Jobs\Dwg".
            dbData.SysDef.KnwDwgDir = Mid(cboLocalDrives.Text, 1, 2) & Mid(CStr(row("KnwDwgDir")), 3)
        Else
            ' The drive exists and no forced import was asked for, so the stored path is kept
            ' unchanged.
            dbData.SysDef.KnwDwgDir = CStr(row("KnwDwgDir"))
        End If

        ' Only the drive letter, the first character, is tested. The same swap then follows the
        ' pattern shown for KnwDwgDir.
        If Not DoesDriveExist(Mid(CStr(row("DOITFileDir")), 1, 1)) Or forceImport Then
            dbData.SysDef.DOITFileDir = Mid(cboLocalDrives.Text, 1, 2) & Mid(CStr(row("DOITFileDir")), 3)
        Else
            dbData.SysDef.DOITFileDir = CStr(row("DOITFileDir"))
        End If

        ' Same drive test and prefix swap as above, applied to the G-code output folder.
        If Not DoesDriveExist(Mid(CStr(row("GCodeFileDir")), 1, 1)) Or forceImport Then
            dbData.SysDef.GCodeFileDir = Mid(cboLocalDrives.Text, 1, 2) & Mid(CStr(row("GCodeFileDir")), 3)
        Else
            dbData.SysDef.GCodeFileDir = CStr(row("GCodeFileDir"))
        End If

        ' Same pattern for DefaultSCNDir; a stored path under "E:" becomes the combo's drive when
        ' E is absent.
        If Not DoesDriveExist(Mid(CStr(row("DefaultSCNDir")), 1, 1)) Or forceImport Then
            dbData.SysDef.DefaultSCNDir = Mid(cboLocalDrives.Text, 1, 2) & Mid(CStr(row("DefaultSCNDir")), 3)
        Else
            dbData.SysDef.DefaultSCNDir = CStr(row("DefaultSCNDir"))
        End If

        ' Same drive test and prefix swap for DefaultDWGDir.
        If Not DoesDriveExist(Mid(CStr(row("DefaultDWGDir")), 1, 1)) Or forceImport Then
            dbData.SysDef.DefaultDWGDir = Mid(cboLocalDrives.Text, 1, 2) & Mid(CStr(row("DefaultDWGDir")), 3)
        Else
            dbData.SysDef.DefaultDWGDir = CStr(row("DefaultDWGDir"))
        End If

        ' Last of this block of remapped folders; the columns after it are copied as stored.
        If Not DoesDriveExist(Mid(CStr(row("DefaultDXFDir")), 1, 1)) Or forceImport Then
            dbData.SysDef.DefaultDXFDir = Mid(cboLocalDrives.Text, 1, 2) & Mid(CStr(row("DefaultDXFDir")), 3)
        Else
            dbData.SysDef.DefaultDXFDir = CStr(row("DefaultDXFDir"))
        End If

        'Oct 5, 2017 vb8.0.0------------------------------------------------------------------------
        dbData.SysDef.OutsideNestLayers = dbData.SysDef.OutsideNestLayers_(row.Item("OutsideNestLayers"))
        ' These layer lists and paths go through their converters only, with no drive remapping.
        dbData.SysDef.DOITLayers = dbData.SysDef.DOITLayers_(row.Item("DOITLayers"))
        dbData.SysDef.StartPointShiftLayers = dbData.SysDef.StartPointShiftLayers_(row.Item("StartPointShiftLayers"))
        dbData.SysDef.ZALNENIXPath = dbData.SysDef.ZALNENIXPath_(row.Item("ZALNENIXPath"))
        dbData.SysDef.ZALNENIXVersion = dbData.SysDef.ZALNENIXVersion_(row.Item("ZALNENIXVersion"))
        dbData.SysDef.ZALNENIXFullVersion = dbData.SysDef.ZALNENIXFullVersion_(row.Item("ZALNENIXFullVersion"))
        ' DataBasePath is also copied as stored here; it is not checked against the local drives
        ' like the folder columns above.
        dbData.SysDef.DataBasePath = dbData.SysDef.DataBasePath_(row.Item("DataBasePath"))

        dbData.SysDef.LabelFile = dbData.SysDef.LabelFile_(row.Item("LabelFile"))
        dbData.SysDef.SmallArea = dbData.SysDef.SmallArea_(row.Item("SmallArea"))
        dbData.SysDef.GCodeExt = dbData.SysDef.GCodeExt_(row.Item("GCodeExt"))
        ' This group takes .Value of the converter's result rather than the result itself. .Value
        ' is read at once, so a result without a value fails on this line.
        dbData.SysDef.IsOldFormat = dbData.SysDef.IsOldFormat_(row.Item("IsOldFormat")).Value
        dbData.SysDef.ScrapManagement = dbData.SysDef.ScrapManagement_(row.Item("ScrapManagement")).Value
        dbData.SysDef.WmfFile = dbData.SysDef.WmfFile_(row.Item("WmfFile")).Value
        dbData.SysDef.RenameLayers = dbData.SysDef.RenameLayers_(row.Item("RenameLayers")).Value

        ' Measurement, material, queue and quantity defaults are copied one column per property.
        dbData.SysDef.MeasurementSystem = dbData.SysDef.MeasurementSystem_(row.Item("MeasurementSystem"))
        dbData.SysDef.DefaultMaterial = dbData.SysDef.DefaultMaterial_(row.Item("DefaultMaterial"))
        dbData.SysDef.DefaultInQueue = dbData.SysDef.DefaultInQueue_(row.Item("DefaultInQueue"))
        dbData.SysDef.DefaultOutQueue = dbData.SysDef.DefaultOutQueue_(row.Item("DefaultOutQueue"))
        dbData.SysDef.DefaultStaticQueue = dbData.SysDef.DefaultStaticQueue_(row.Item("DefaultStaticQueue"))
        dbData.SysDef.DefaultQty = dbData.SysDef.DefaultQty_(row.Item("DefaultQty"))

        ' The five NameSpace columns map one to one onto NameSpace1 through NameSpace5.
        dbData.SysDef.NameSpace1 = dbData.SysDef.NameSpace1_(row.Item("NameSpace1"))
        dbData.SysDef.NameSpace2 = dbData.SysDef.NameSpace2_(row.Item("NameSpace2"))
        dbData.SysDef.NameSpace3 = dbData.SysDef.NameSpace3_(row.Item("NameSpace3"))
        dbData.SysDef.NameSpace4 = dbData.SysDef.NameSpace4_(row.Item("NameSpace4"))
        dbData.SysDef.NameSpace5 = dbData.SysDef.NameSpace5_(row.Item("NameSpace5"))
        ' Axis and delimiter settings are copied as stored.
        dbData.SysDef.AxesIdentifier = dbData.SysDef.AxesIdentifier_(row.Item("AxesIdentifier"))
        dbData.SysDef.UseDelimiter = dbData.SysDef.UseDelimiter_(row.Item("UseDelimiter"))
        dbData.SysDef.DelimiterStandard = dbData.SysDef.DelimiterStandard_(row.Item("DelimiterStandard"))
        dbData.SysDef.DelimiterOther = dbData.SysDef.DelimiterOther_(row.Item("DelimiterOther"))

        ' MatAttrib1 through MatAttrib10 map one to one onto the ten matching columns.
        dbData.SysDef.MatAttrib1 = dbData.SysDef.MatAttrib1_(row.Item("MatAttrib1"))
        dbData.SysDef.MatAttrib2 = dbData.SysDef.MatAttrib2_(row.Item("MatAttrib2"))
        dbData.SysDef.MatAttrib3 = dbData.SysDef.MatAttrib3_(row.Item("MatAttrib3"))
        dbData.SysDef.MatAttrib4 = dbData.SysDef.MatAttrib4_(row.Item("MatAttrib4"))
        dbData.SysDef.MatAttrib5 = dbData.SysDef.MatAttrib5_(row.Item("MatAttrib5"))
        dbData.SysDef.MatAttrib6 = dbData.SysDef.MatAttrib6_(row.Item("MatAttrib6"))
        dbData.SysDef.MatAttrib7 = dbData.SysDef.MatAttrib7_(row.Item("MatAttrib7"))
        dbData.SysDef.MatAttrib8 = dbData.SysDef.MatAttrib8_(row.Item("MatAttrib8"))
        dbData.SysDef.MatAttrib9 = dbData.SysDef.MatAttrib9_(row.Item("MatAttrib9"))
        dbData.SysDef.MatAttrib10 = dbData.SysDef.MatAttrib10_(row.Item("MatAttrib10"))
        ' Another .Value read; the converted flag is stored directly.
        dbData.SysDef.TurnOffThoughtBubbleHelp = dbData.SysDef.TurnOffThoughtBubbleHelp_(row.Item("TurnOffThoughtBubbleHelp")).Value

        '   *///SMS valid path-------------------------------------------------------

        If Not DoesDriveExist(Mid(CStr(row("ShapeDoneFolder")), 1, 1)) Or forceImport Then  'Aug 26, 2018
            ' Same two-character prefix swap as the earlier folders, done before the existence
            ' check below so that check sees the final path.
            dbData.SysDef.ShapeDoneFolder = Mid(cboLocalDrives.Text, 1, 2) & Mid(CStr(row("ShapeDoneFolder")), 3)
        Else
            dbData.SysDef.ShapeDoneFolder = CStr(row("ShapeDoneFolder"))
        End If

        ' Runs only after ShapeDoneFolder is final, so any missing folder is created on the
        ' remapped drive. If CreateDirectory fails, its exception is not handled here and leaves
        ' the remaining settings below unassigned.
        If My.Computer.FileSystem.DirectoryExists(dbData.SysDef.ShapeDoneFolder) = False Then   'Aug 26, 2018
            My.Computer.FileSystem.CreateDirectory(dbData.SysDef.ShapeDoneFolder)
        End If

        ' From here to the end, every column is copied through its converter with no path
        ' remapping, including AutoNestPartsPath.
        dbData.SysDef.ShapeDone = dbData.SysDef.ShapeDone_(row.Item("ShapeDone")).Value
        dbData.SysDef.AutoNestPartsPath = dbData.SysDef.AutoNestPartsPath_(row.Item("AutoNestPartsPath"))
        ' OutsideLayerPrefix also takes .Value, the same as the flag-style settings around it.
        dbData.SysDef.OutsideLayerPrefix = dbData.SysDef.OutsideLayerPrefix_(row.Item("OutsideLayerPrefix")).Value
        dbData.SysDef.EnableTiaraSS = dbData.SysDef.EnableTiaraSS_(row.Item("EnableTiaraSS")).Value
        dbData.SysDef.EnableMaterialHandling = dbData.SysDef.EnableMaterialHandling_(row.Item("EnableMaterialHandling")).Value
        dbData.SysDef.EnableGCodeScanning = dbData.SysDef.EnableGCodeScanning_(row.Item("EnableGCodeScanning")).Value
        ' The printer name is stored as converted; this method does not check it against installed
        ' printers.
        dbData.SysDef.DefaultPrinter = dbData.SysDef.DefaultPrinter_(row.Item("DefaultPrinter"))
        dbData.SysDef.AutoPrintLimitCheckRpt = dbData.SysDef.AutoPrintLimitCheckRpt_(row.Item("AutoPrintLimitCheckRpt")).Value
        dbData.SysDef.IncludeDynVars = dbData.SysDef.IncludeDynVars_(row.Item("IncludeDynVars")).Value
        dbData.SysDef.EnablePartPreview = dbData.SysDef.EnablePartPreview_(row.Item("EnablePartPreview")).Value
        dbData.SysDef.MatDescCode = dbData.SysDef.MatDescCode_(row.Item("MatDescCode"))
        ' The window and control sizes are copied as stored and are not checked against the
        ' current screen.
        dbData.SysDef.WindowWidth = dbData.SysDef.WindowWidth_(row.Item("WindowWidth"))
        dbData.SysDef.WindowHeight = dbData.SysDef.WindowHeight_(row.Item("WindowHeight"))
        dbData.SysDef.lvJobsHeight = dbData.SysDef.lvJobsHeight_(row.Item("lvJobsHeight"))
        dbData.SysDef.dgPartsHeight = dbData.SysDef.dgPartsHeight_(row.Item("dgPartsHeight"))
        dbData.SysDef.SplitContainerDistance = dbData.SysDef.SplitContainerDistance_(row.Item("SplitContainerDistance"))
        dbData.SysDef.PAGMaterials = dbData.SysDef.PAGMaterials_(row.Item("PAGMaterials"))
        ' ContinuousJobId and the four Subfolder settings below all read .Value of their converted
        ' results.
        dbData.SysDef.ContinuousJobId = dbData.SysDef.ContinuousJobId_(row.Item("ContinuousJobId")).Value
        dbData.SysDef.SubfolderCodeSingleDWGs = dbData.SysDef.SubfolderCodeSingleDWGs_(row.Item("SubfolderCodeSingleDWGs")).Value
        dbData.SysDef.SubfolderLabels = dbData.SysDef.SubfolderLabels_(row.Item("SubfolderLabels")).Value
        dbData.SysDef.SubfolderNestedDWGS = dbData.SysDef.SubfolderNestedDWGS_(row.Item("SubfolderNestedDWGS")).Value
        dbData.SysDef.SubfolderReports = dbData.SysDef.SubfolderReports_(row.Item("SubfolderReports")).Value
        ' Copied through its converter as stored.
        dbData.SysDef.DefaultImpWizard = dbData.SysDef.DefaultImpWizard_(row.Item("DefaultImpWizard"))
        dbData.SysDef.ShowPartProperties = dbData.SysDef.ShowPartProperties_(row.Item("ShowPartProperties")).Value
        dbData.SysDef.TouchNPrintLabel = dbData.SysDef.TouchNPrintLabel_(row.Item("TouchNPrintLabel"))
        ' Last assignment; the method returns nothing, and its only effects are on dbData.SysDef
        ' and possibly the created ShapeDoneFolder.
        dbData.SysDef.DefMatNewMaterials = dbData.SysDef.DefMatNewMaterials_(row.Item("DefMatNewMaterials"))

    End Sub

End Class
