' Turns each data row of the imported table dsImport into a job part by calling AddDataItem, using
' the header captions of the wizard grid gdData to decide which column feeds which field. It works
' in one pass: it maps captions to column indices, then walks the rows below the header rows,
' reading and normalising each field. It then collects the part's variables, from the SCN header
' for SCN parts and from "Variable" columns for MJF parts, with grid values overriding, and passes
' them to AddVarItem under the part's GUID. After the loop, parts listed in bsMisc.MissingFiles
' are taken out of ds's DataItems table, missing files and variable failures are reported, and the
' form closes.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports rcIWDataCollection.clsBravinorAPI
Imports rcIWCommaDel.clsCommaDelimitedReader
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Imports rc_wcf_RemoteCommAPI.clsGlobalStructures
Imports rc_wcf_RemoteCommAPI.clsGlobalEnums
Partial Public Class x_frmNewImpWiz
    Inherits System.Windows.Forms.Form
  ''' <summary>
  ''' When commandline is True, the name of psFileName without its extension becomes the job name of
  ''' every part and replaces any Job Name column. ValidateData must succeed before anything is
  ''' read, and the progress bar and cursor are changed only after that check.
  ''' </summary>
  Public Sub ProcessImportedData(ByVal commandline As Boolean, ByVal psFileName As String, Optional ByRef TemplateData As TemplatePartdata = Nothing)
    ' Every field column index starts at pIndex, the last grid column. The caption loop only
    ' visits columns 0 to pIndex - 1, so any field whose caption is not found keeps reading that
    ' last column.
    Dim pIndex As Int32 = gdData.DisplayLayout.Bands(0).Columns.Count - 1
    Dim pNumRows As Int32 = dsImport.Rows.Count
    Dim pTmp As String
    Dim sJobName As String
    Dim iRotationAngle As Int32 = 90 'Default to 90 Degree Rotation Angle
    Dim iVarColIdx As Int16
    ' On failure the method returns before the progress bar, MissingFiles or any data is touched.
    If ValidateData() = False Then
      MsgBox("Part Name, Part Material and Quantity are required import fields.  " & _
                                  "Please ensure that you have defined all three in your import structure.", MsgBoxStyle.Critical, "Missing Required Fields")
      Exit Sub
    End If


    Dim pColIdx As Int32
    Dim iBegRow As Int16 = pIndex
    Dim iPartNameCol As Int32 = pIndex
    Dim iMaterialCol As Int32 = pIndex
    Dim iQtyCol As Int32 = pIndex
    Dim iXDimCol As Int32 = pIndex
    Dim iYDimCol As Int32 = pIndex
    Dim iZDimCol As Int32 = pIndex
    Dim iIgnorePanelCol As Int32 = pIndex
    Dim iBacksideCol As Int32 = pIndex
    Dim iDescriptionCol As Int32 = pIndex
    Dim iLabelInfo1Col As Int32 = pIndex
    Dim iLabelInfo2Col As Int32 = pIndex
    Dim iLabelInfo3Col As Int32 = pIndex
    Dim iLabelInfo4Col As Int32 = pIndex
    Dim iRotatePartCol As Int32 = pIndex
    Dim iKnowledgeDrawingCol As Int32 = pIndex
    Dim iDOITFileCol As Int32 = pIndex
    Dim iPostProcessorCol As Int32 = pIndex
    Dim iPrintNestsCol As Int32 = pIndex
    Dim iPrintSinglePartsCol As Int32 = pIndex
    Dim iJobNameCol As Int32 = 600    'Hard-coded to a high number so the test below will fail because there is no column
    Dim iLabelInfo5Col As Int32 = pIndex
    Dim iLabelInfo6Col As Int32 = pIndex
    Dim iLabelInfo7Col As Int32 = pIndex
    Dim iLabelInfo8Col As Int32 = pIndex
    Dim iNestRotationCol As Int32 = pIndex
    Dim iRotationAngleLongCol As Int32 = pIndex
    Dim iStartPointLongestSideCol As Int32 = pIndex
    Dim iMirrorCol As Int32 = pIndex
    Dim iMirrorTypeCol As Int32 = pIndex
    Dim iVeneerMatchNameCol As Int32 = pIndex
    Dim iVeneerMatchLocationPointCol As Int32 = pIndex
    Dim iReserved1Col As Int32 = pIndex
    Dim iVeneerMatchRotationCol As Int32 = pIndex
    Dim iReserved2Col As Int32 = pIndex
    Dim iReserved3Col As Int32 = pIndex
    Dim iPackingDirectionCol As Int32 = pIndex
    Dim iFillerQtyCol As Int32 = pIndex
    Dim iNestingStartCol As Int32 = pIndex
    Dim iSheetOriginCol As Integer = pIndex
    Dim iNCCodeExtCol As Integer = pIndex

    ' Rows are counted from 1 here and read as iBegRow - 1. With 2 header rows, iBegRow starts at
    ' 3 and the first part comes from dsImport.Rows(2), the third row.
    iBegRow = txtHeaderRows.Value + 1

    ProgressBar1.Visible = True
    ' The bar advances once for each row from iBegRow onward, including rows skipped for a blank
    ' part name.
    ProgressBar1.Maximum = pNumRows
    ProgressBar1.Value = 0

    'Clear the Arrays with MissingFiles
    ReDim bsMisc.MissingFiles(pNumRows)
    ' ReDim leaves every slot Nothing, and VB string comparison treats Nothing as equal to "". The
    ' scan after the loop therefore stops at the first slot not filled during this import.
    bsMisc.intArrayIndex = 0

    'Establish Column Indices--------------------------------------------------------------
    For pColIdx = 0 To pIndex - 1
      ' Captions must match exactly. If two columns share a caption, the later, rightmost one wins
      ' because each match overwrites the index. "Ignore" and "Variable" columns are not mapped
      ' here; Variable columns are scanned again for every row further down.
      Select Case gdData.DisplayLayout.Bands(0).Columns(pColIdx).Header.Caption
        Case "Ignore"
          'Do Nothing
        Case "Part Name"
          iPartNameCol = pColIdx
        Case "Part Material"
          iMaterialCol = pColIdx
        Case "Qty"
          iQtyCol = pColIdx
        Case "X Dim"
          iXDimCol = pColIdx
        Case "Y Dim"
          iYDimCol = pColIdx
        Case "Z Dim"
          iZDimCol = pColIdx
        Case "Ignore Panel"
          iIgnorePanelCol = pColIdx
        Case "Backside"
          iBacksideCol = pColIdx
        Case "Description"
          iDescriptionCol = pColIdx
        Case "Label Info 1"
          iLabelInfo1Col = pColIdx
        Case "Label Info 2"
          iLabelInfo2Col = pColIdx
        Case "Label Info 3"
          iLabelInfo3Col = pColIdx
        Case "Label Info 4"
          iLabelInfo4Col = pColIdx
        Case "Rotate Part"
          iRotatePartCol = pColIdx
        Case "Knowledge Drawing"
          iKnowledgeDrawingCol = pColIdx
        Case "DOIT File"
          iDOITFileCol = pColIdx
        Case "Post Processor"
          iPostProcessorCol = pColIdx
        Case "Print Nests"
          iPrintNestsCol = pColIdx
        Case "Print Single Parts"
          iPrintSinglePartsCol = pColIdx
        Case "Job Name"
          iJobNameCol = pColIdx
        Case "Variable"
          'Don't Do Anything Here
        Case "Label Info 5"
          iLabelInfo5Col = pColIdx
        Case "Label Info 6"
          iLabelInfo6Col = pColIdx
        Case "Label Info 7"
          iLabelInfo7Col = pColIdx
        Case "Label Info 8"
          iLabelInfo8Col = pColIdx
        Case "Filler Qty"
          iFillerQtyCol = pColIdx
        Case "Rotate Angle"
          iRotationAngleLongCol = pColIdx
        Case "Start Point Longest Side"
          iStartPointLongestSideCol = pColIdx
        Case "Nest Rotation"
          iNestRotationCol = pColIdx
        Case "Mirror"
          iMirrorCol = pColIdx
        Case "Mirror Type"
          iMirrorTypeCol = pColIdx
        Case "Veneer Match Name"
          iVeneerMatchNameCol = pColIdx
        Case "Veneer Match Location Point"
          iVeneerMatchLocationPointCol = pColIdx
        Case "Veneer Match Rotation"
          iVeneerMatchRotationCol = pColIdx
        Case "Packing Direction"
          iPackingDirectionCol = pColIdx
        Case "Nesting Start"
          iNestingStartCol = pColIdx
        Case "Sheet Origin"
          iSheetOriginCol = pColIdx
        Case "NC Code Extension"
          iNCCodeExtCol = pColIdx
      End Select
    Next

    Dim dtTable As DataTable
    ' This table exists before the loop so dtTable is not Nothing when the very first data row is
    ' skipped and jumps straight to NextRow.
    dtTable = New DataTable("VarItems")
    With dtTable
      .Clear()
      .Columns.Add("VarName", System.Type.GetType("System.String"))
      .Columns.Add("VarValue", System.Type.GetType("System.String"))
      .Columns.Add("PartGUID", System.Type.GetType("System.String"))
      .Columns.Add("VarGUID", System.Type.GetType("System.String"))
    End With

    Dim sMat As String
    Dim sPartName As String
    Dim sPartType As String
    Dim sLength As String
    Dim sWidth As String
    Dim sHeight As String
    ' Despite its prefix, this is a String. It holds the Qty cell text, 1, the GetQTYVar result or
    ' the default job quantity, and is passed on as is.
    Dim iQty As String
    Dim sDesc As String
    Dim sBackside1 As String
    Dim sLabelInf As String
    Dim sLabelInf2 As String
    Dim sLabelInf3 As String
    Dim sLabelInf4 As String
    Dim sRotatePart As String
    Dim sKD As String
    Dim sDoitFile As String
    Dim sPostProcessorExt As String
    Dim sPrintNests As String
    Dim sPrintSingleParts As String
    Dim iPrintNestsInt As Int16
    Dim iPrintSinglePartsInt As Int16
    Dim sPartGUID As String
    Dim sLabelInfo51 As String
    Dim sLabelInfo61 As String
    Dim sLabelInfo71 As String
    Dim sLabelInfo81 As String
    Dim iFillerQty As Integer
    Dim bStartPointLongestSide As Boolean
    Dim sNestRotation1 As String
    Dim sIgnorePanel1 As String
    Dim sDownwardMirrored As String
    Dim sMirrorTypeFinal As String
    Dim sVeneerMatchName1 As String
    Dim sVeneerMatchLocationPoint1 As String
    Dim sReserved1 As String
    Dim sVeneerMatchRotation1 As String
    Dim sReserved2 As String
    Dim sReserved3 As String
    Dim iPackingDirection As Integer
    Dim sNestingStart1 As String
    Dim sSheetOrigin As Integer
    Dim sNCCodeExt1 As String
    ' Collects one line per variable that AddVarItem rejected, and is reported once after all
    ' rows.
    Dim sVarErrors As String = ""

    ' Processes data rows until iBegRow passes the row count. Each pass ends at NextRow, whether
    ' or not the part was added.
    While iBegRow <= pNumRows
      'Part Name
      sPartName = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iPartNameCol), nVarType.Str)

      ' A blank part name skips every field read, AddDataItem and the variable collection. Control
      ' still reaches NextRow, so the row counter and progress bar advance.
      If Len(sPartName) = 0 Then
        GoTo NextRow
      End If

      ' Without a mapped Job Name column, sJobName is Nothing. It is turned into "" further down
      ' and then falls back to the name derived from sJbName.
      If iJobNameCol <> 600 Then
        sJobName = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iJobNameCol), nVarType.Str)
      Else
        sJobName = Nothing
      End If

      sMat = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iMaterialCol), nVarType.Str, DefaultMaterial)
      sLength = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iXDimCol), nVarType.Str)
      sWidth = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iYDimCol), nVarType.Str)
      sHeight = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iZDimCol), nVarType.Str)

      Dim pVarIndex As Integer
      ' Quantity precedence: with variables defined and UseDefaultQTY set, the default job
      ' quantity wins. Otherwise a GetQTYVar result other than -99 is used directly. Otherwise the
      ' Qty column is used if one was found, else 1. Example: GetQTYVar returns -99 and no Qty
      ' column was found, so iQty becomes 1.
      If sVarArray.Length > 0 Then
        pVarIndex = GetQTYVar(iBegRow - 1)
        If UseDefaultQTY = False Then
          If pVarIndex = -99 Then
            If bQtyColFound = False Then
              iQty = 1
            Else
              iQty = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iQtyCol), nVarType.Str)
            End If
          Else
            iQty = pVarIndex
          End If
        Else
          iQty = Data.Container_DefaultJob.DefaultQty.Value
        End If
      Else
        If bQtyColFound = False Then
          iQty = 1
        Else
          iQty = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iQtyCol), nVarType.Str)
        End If
      End If

      sDesc = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iDescriptionCol), nVarType.Str)
      sIgnorePanel1 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iIgnorePanelCol), nVarType.Str)
      sBackside1 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iBacksideCol), nVarType.Str)
      sLabelInf = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iLabelInfo1Col), nVarType.Str)
      sLabelInf2 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iLabelInfo2Col), nVarType.Str)
      sLabelInf3 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iLabelInfo3Col), nVarType.Str)
      sLabelInf4 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iLabelInfo4Col), nVarType.Str)
      sRotatePart = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iRotatePartCol), nVarType.Str)
      ' IIf evaluates all its operands, which is harmless here because each operand reads the same
      ' cell. A DBNull cell gives 90. Otherwise the cell value is converted to Int32 on
      ' assignment, so a cell holding "180" gives 180.
      iRotationAngle = IIf(dsImport.Rows(iBegRow - 1).Item(iRotationAngleLongCol) Is Nothing, 90, IIf(IsDBNull(dsImport.Rows(iBegRow - 1).Item(iRotationAngleLongCol)), 90, dsImport.Rows(iBegRow - 1).Item(iRotationAngleLongCol)))
      sKD = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iKnowledgeDrawingCol), nVarType.Str)
      sDoitFile = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iDOITFileCol), nVarType.Str)
      sPostProcessorExt = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iPostProcessorCol), nVarType.Str)
      sPrintNests = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iPrintNestsCol), nVarType.Str)
      sPrintSingleParts = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iPrintSinglePartsCol), nVarType.Str)
      sLabelInfo51 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iLabelInfo5Col), nVarType.Str)
      sLabelInfo61 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iLabelInfo6Col), nVarType.Str)
      sLabelInfo71 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iLabelInfo7Col), nVarType.Str)
      sLabelInfo81 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iLabelInfo8Col), nVarType.Str)
      iFillerQty = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iFillerQtyCol), nVarType.Int)
      ' The integer from CheckNull is converted to Boolean: 0 gives False and any other value
      ' gives True.
      bStartPointLongestSide = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iStartPointLongestSideCol), nVarType.Int)

      ' The columns below share one pattern. CheckNull's text is used only to test whether the
      ' cell has content; if it does, the raw cell value is kept, otherwise a fixed default is
      ' used.
      Dim sTmp1 As String = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iNestRotationCol), nVarType.Obj)
      sNestRotation1 = IIf(sTmp1.Length > 0, sTmp1, "Same as Material")
      sTmp1 = Nothing

      sTmp1 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iMirrorCol), nVarType.Obj)
      ' When the cell is empty, the Boolean False is assigned to a String and is stored as
      ' "False".
      sDownwardMirrored = IIf(sTmp1.Length > 0, dsImport.Rows(iBegRow - 1).Item(iMirrorCol), False)
      sTmp1 = Nothing

      sTmp1 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iMirrorTypeCol), nVarType.Obj)
      sMirrorTypeFinal = IIf(sTmp1.Length > 0, dsImport.Rows(iBegRow - 1).Item(iMirrorTypeCol), "0")
      sTmp1 = Nothing

      sTmp1 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iVeneerMatchNameCol), nVarType.Obj)
      sVeneerMatchName1 = IIf(sTmp1.Length > 0, dsImport.Rows(iBegRow - 1).Item(iVeneerMatchNameCol), "")
      sTmp1 = Nothing

      sTmp1 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iVeneerMatchLocationPointCol), nVarType.Obj)
      sVeneerMatchLocationPoint1 = IIf(sTmp1.Length > 0, dsImport.Rows(iBegRow - 1).Item(iVeneerMatchLocationPointCol), "")
      sTmp1 = Nothing

      sTmp1 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iReserved1Col), nVarType.Obj)
      sReserved1 = IIf(sTmp1.Length > 0, dsImport.Rows(iBegRow - 1).Item(iReserved1Col), "")
      sTmp1 = Nothing

      sTmp1 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iVeneerMatchRotationCol), nVarType.Obj)
      sVeneerMatchRotation1 = IIf(sTmp1.Length > 0, dsImport.Rows(iBegRow - 1).Item(iVeneerMatchRotationCol), "")
      sTmp1 = Nothing

      sTmp1 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iReserved2Col), nVarType.Obj)
      sReserved2 = IIf(sTmp1.Length > 0, dsImport.Rows(iBegRow - 1).Item(iReserved2Col), "")
      sTmp1 = Nothing

      sTmp1 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iReserved3Col), nVarType.Obj)
      sReserved3 = IIf(sTmp1.Length > 0, dsImport.Rows(iBegRow - 1).Item(iReserved3Col), "")

      ' Packing direction and sheet origin are read as integers through CheckNull and do not use
      ' the presence test.
      iPackingDirection = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iPackingDirectionCol), nVarType.Int)
      sTmp1 = Nothing

      sTmp1 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iNestingStartCol), nVarType.Obj)
      sNestingStart1 = IIf(sTmp1.Length > 0, dsImport.Rows(iBegRow - 1).Item(iNestingStartCol), "")

      sSheetOrigin = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iSheetOriginCol), nVarType.Int)
      sTmp1 = Nothing

      sTmp1 = objCommonSettings.CheckNull(dsImport.Rows(iBegRow - 1).Item(iNCCodeExtCol), nVarType.Obj)
      sNCCodeExt1 = IIf(sTmp1.Length > 0, dsImport.Rows(iBegRow - 1).Item(iNCCodeExtCol), "")

      ' Print flags become 1 for YES/1/OK, 0 for NO/0 and 2 for empty or anything else, after
      ' trimming and upper-casing. For example, " yes " becomes "YES" and gives 1, while "maybe"
      ' gives 2.
      If Len(sPrintNests) = 0 Then
        iPrintNestsInt = 2
      Else
        pTmp = UCase$(RTrim$(LTrim$(sPrintNests)))
        Select Case pTmp
          Case "YES", "1", "OK"
            iPrintNestsInt = 1
          Case "NO", "0"
            iPrintNestsInt = 0
          Case Else
            iPrintNestsInt = 2
        End Select
      End If

      ' Same three-way mapping as the print-nests flag.
      If Len(sPrintSingleParts) = 0 Then
        iPrintSinglePartsInt = 2
      Else
        pTmp = UCase$(RTrim$(LTrim$(sPrintSingleParts)))
        Select Case pTmp
          Case "YES", "1", "OK"
            iPrintSinglePartsInt = 1
          Case "NO", "0"
            iPrintSinglePartsInt = 0
          Case Else
            iPrintSinglePartsInt = 2
        End Select
      End If

      ' Any "." anywhere counts as having an extension, including one inside a folder name.
      ' Without one, the registry default extension is appended, so "Door" becomes "Door.scn" when
      ' that value is "scn". If no value is found, the name just gains a trailing ".".
      If Not sPartName.Contains(".") Then
        sPartName = sPartName & "." & Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "DefaultsDefaultExt", "")
      End If

      If Len(sPartName) > 0 And sPartName <> "Part Name" Then
        sPartType = objCommonSettings.GetPartType(Path.GetFileName(sPartName))
        ' Characters 2 and 3 being ":\" marks a drive-letter path such as "C:\Parts\Door.scn",
        ' which is kept as is. Any other name gets the default folder for SCN, DWG or DXF types.
        ' Names of other types keep their relative path.
        If Mid$(sPartName, 2, 2) <> ":\" Then 'Then Not Full Path then build full path
          Select Case UCase$(sPartType)
            Case "SCN"
              sPartName = Data.SysDef.DefaultSCNDir.Trim & "\" & sPartName
            Case "DWG"
              sPartName = Data.SysDef.DefaultDWGDir.Trim & "\" & sPartName
            Case "DXF"
              sPartName = Data.SysDef.DefaultDXFDir.Trim & "\" & sPartName
          End Select
        End If
      Else
        sPartType = ""
      End If

      ' A fresh GUID per part is the key that ties this part's variable rows to it in AddVarItem.
      sPartGUID = objCommonSettings.ReturnGUID()


      If sJobName Is Nothing Then
        sJobName = ""
      End If

      ' The command-line job name is applied after the Job Name column was read, so it always
      ' replaces it.
      If commandline = True Then
        sJobName = Path.GetFileNameWithoutExtension(psFileName)
      End If

      Dim sPathParts() As String
      Dim sNameParts() As String
      ' With no job name, the job is named after the text before the first "." in the last segment
      ' of sJbName. For example, "C:\Jobs\Kitchen.v2.csv" gives "Kitchen".
      If sJobName.Trim.Length = 0 Then
        Try
          sPathParts = sJbName.Split("\")
        Catch ex As Exception
          sExcelFileName = FileName
          sPathParts = sJbName.Split("\")
        End Try

        sNameParts = sPathParts(sPathParts.Length - 1).Split(".")
        ' The two AddDataItem calls are identical except for the job name argument, so any change
        ' to the argument list must be made in both.
        AddDataItem(sPartName, sMat, sLength, sWidth, sHeight, iQty, sDesc, sIgnorePanel1, sBackside1, sLabelInf, _
                   sLabelInf2, sLabelInf3, sLabelInf4, "", "", sLabelInfo51, sLabelInfo61, sLabelInfo71, sLabelInfo81, _
                   "", "", "", sPartGUID, "", "", "", "", sDoitFile, sDoitFile, sKD, sKD, sPostProcessorExt, sPostProcessorExt, _
                   sRotatePart, iRotationAngle, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", _
                   sDoitFile, sKD, iPrintNestsInt, iPrintSinglePartsInt, sPostProcessorExt, sNameParts(0), True, iFillerQty, bStartPointLongestSide, _
                   sNestRotation1, sDownwardMirrored, sMirrorTypeFinal, sVeneerMatchName1, sVeneerMatchLocationPoint1, sReserved1, _
                   sVeneerMatchRotation1, sReserved2, sReserved3, iPackingDirection, sNestingStart1, sSheetOrigin, sNCCodeExt1, sPartGUID)
      Else
        AddDataItem(sPartName, sMat, sLength, sWidth, sHeight, iQty, sDesc, sIgnorePanel1, sBackside1, sLabelInf, _
                   sLabelInf2, sLabelInf3, sLabelInf4, "", "", sLabelInfo51, sLabelInfo61, sLabelInfo71, sLabelInfo81, _
                   "", "", "", sPartGUID, "", "", "", "", sDoitFile, sDoitFile, sKD, sKD, sPostProcessorExt, sPostProcessorExt, _
                   sRotatePart, iRotationAngle, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", _
                   sDoitFile, sKD, iPrintNestsInt, iPrintSinglePartsInt, sPostProcessorExt, sJobName, True, iFillerQty, bStartPointLongestSide, _
                   sNestRotation1, sDownwardMirrored, sMirrorTypeFinal, sVeneerMatchName1, sVeneerMatchLocationPoint1, sReserved1, _
                   sVeneerMatchRotation1, sReserved2, sReserved3, iPackingDirection, sNestingStart1, sSheetOrigin, sNCCodeExt1, sPartGUID)
      End If

      'Add Variables
      dtTable = New DataTable("VarItems")
      ' Each part starts with an empty variable table, so variables never carry over from the
      ' previous part.
      With dtTable
        .Clear()
        .Columns.Add("VarName", System.Type.GetType("System.String"))
        .Columns.Add("VarValue", System.Type.GetType("System.String"))
        .Columns.Add("PartGUID", System.Type.GetType("System.String"))
        .Columns.Add("VarGUID", System.Type.GetType("System.String"))
      End With

      'Check to see is this part type is an SCN


      If sPartType.Trim = "SCN" Then
        ' read variable values from the scn header
        Try
          ' If the first read throws, for example because Macros is Nothing, a new
          ' clsMacroFunctions is created and the read is tried once more; a second failure is not
          ' caught here.
          Macros.read_a_macro_from_file(sPartName)
        Catch ex As Exception
          Macros = New clsMacroFunctions
          Macros.read_a_macro_from_file(sPartName)
        End Try
        ' Only header entries whose Field5 is "TAGGED" become variables, with Field2 as the name
        ' and Field3 as the value. The access is late-bound on Object.
        If Macros.SCNs.Count > 0 Then
          For Each oRow As Object In Macros.SCNs
            If oRow.Field5.trim = "TAGGED" Then
              Dim rRow As DataRow = dtTable.NewRow
              rRow.Item("VarName") = oRow.Field2
              rRow.Item("VarValue") = oRow.Field3
              rRow.Item("PartGUID") = sPartGUID
              rRow.Item("VarGUID") = ""
              dtTable.Rows.Add(rRow)
            End If
          Next
        End If
        ' The macro reader is replaced after each SCN so the next part's SCNs list starts empty.
        Macros = Nothing
        Macros = New clsMacroFunctions
      Else
        ' For MJF parts, each non-null "Variable" cell is split into a name and value by
        ' GetVarNameFromGrid and GetVarValueFromGrid, scanning columns from right to left. Cells
        ' that yield an empty name are dropped.
        If sPartType.Trim = "MJF" Then
          For iVarColIdx = gdData.DisplayLayout.Bands(0).Columns.Count - 1 To 0 Step -1
            If gdData.DisplayLayout.Bands(0).Columns(iVarColIdx).Header.Caption = "Variable" Then
              If IsDBNull(dsImport.Rows(iBegRow - 1)(iVarColIdx)) = False Then
                Dim sVarName As String = GetVarNameFromGrid(dsImport.Rows(iBegRow - 1)(iVarColIdx))
                Dim sVarValue As String = GetVarValueFromGrid(dsImport.Rows(iBegRow - 1)(iVarColIdx))
                If Len(sVarName) > 0 Then
                  Dim rRow As DataRow = dtTable.NewRow
                  rRow.Item("VarName") = sVarName
                  rRow.Item("VarValue") = sVarValue
                  rRow.Item("PartGUID") = sPartGUID
                  rRow.Item("VarGUID") = ""
                  dtTable.Rows.Add(rRow)
                End If
              End If
            End If
          Next
        End If
      End If

      ' Override pass for every part type: a grid variable only replaces the value of rows already
      ' in dtTable with the same trimmed name and never adds one. So an SCN part gets only
      ' variables tagged in its header, and other types get none.
      For iVarColIdx = gdData.DisplayLayout.Bands(0).Columns.Count - 1 To 0 Step -1
        If gdData.DisplayLayout.Bands(0).Columns(iVarColIdx).Header.Caption = "Variable" Then
          If IsDBNull(dsImport.Rows(iBegRow - 1)(iVarColIdx)) = False Then
            Dim sVarName As String = GetVarNameFromGrid(dsImport.Rows(iBegRow - 1)(iVarColIdx))
            Dim sVarValue As String = GetVarValueFromGrid(dsImport.Rows(iBegRow - 1)(iVarColIdx))
            If Len(sVarName) > 0 Then
              Dim i As Integer = dtTable.Rows.Count - 1 : Dim pRowIdx As Int32 = 0
              While pRowIdx <= i
                ' Every row with a matching name is updated, not just the first. Because columns
                ' are scanned from right to left, the leftmost Variable column with that name sets
                ' the final value.
                If dtTable.Rows(pRowIdx).Item("VarName").trim = sVarName Then dtTable.Rows(pRowIdx).Item("VarValue") = sVarValue
                pRowIdx += 1
              End While
            End If
          End If
        End If
      Next
' Skipped rows land here with the previous part's table, which was emptied at the end of its pass,
' so nothing is added again for them.
NextRow:

      ' Any failure outside the per-variable Try, such as reading the table itself, is ignored and
      ' the loop moves on to the next row.
      Try
        Dim pI As Int32 = 0
        With dtTable
          While pI <= .Rows.Count - 1
            ' A failure while adding one variable is recorded and reported after the import, and
            ' the remaining variables of that part are still added.
            Try
              ' Each variable is added under the part GUID stored in its row, with an empty
              ' variable GUID.
              AddVarItem(CStr(.Rows(pI).Item("VarName")), CStr(.Rows(pI).Item("VarValue")), .Rows(pI).Item("PartGUID"), "")
            Catch ex As Exception
              ' Example entry: a new line, then "C:\Parts\Door.scn: WIDTH - " followed by the
              ' exception message.
              sVarErrors &= vbCrLf & sPartName & ": " & .Rows(pI).Item("VarName").ToString & " - " & ex.Message
            End Try
            pI += 1
          End While
          ' Clearing here keeps a following skipped row, which reuses this table at NextRow, from
          ' adding these variables a second time.
          .Rows.Clear()
        End With

      Catch ex As Exception
        'Do Nothing
      End Try

      iBegRow = iBegRow + 1
      ProgressBar1.Value = ProgressBar1.Value + 1
      ' DoEvents lets the progress bar repaint during long imports. The wait cursor is set again
      ' afterwards because processing messages can reset it.
      Windows.Forms.Application.DoEvents()
      Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
    End While
    Dim sMissingFile As String = ""
    ' pIndex is reused from here as the index into MissingFiles.
    pIndex = 0

    'Now Let's Delete the ones that are MIssing from the dataset the would be populated into the grid.
    While bsMisc.MissingFiles(pIndex) <> ""

      ' Each missing name goes on its own line of the message shown after the scan.
      sMissingFile &= vbCrLf & bsMisc.MissingFiles(pIndex)

      ' The search runs from the last DataItems row upward and deletes only the first match. Exit
      ' While leaves just this inner loop, so a name listed once removes one part row.
      Dim nDataRow As Integer = ds.Tables("DataItems").Rows.Count - 1

      While nDataRow >= 0
        If bsMisc.MissingFiles(pIndex) = ds.Tables("DataItems").Rows(nDataRow).Item("PartName") Then
          ' The full stored PartName must equal the MissingFiles entry exactly for the row to be
          ' removed.
          ds.Tables("DataItems").Rows(nDataRow).Delete()
          Exit While
        End If
        nDataRow = nDataRow - 1
      End While
      pIndex += 1
    End While

    ' Only shown when at least one missing file was found; the parts are already gone from
    ' DataItems at this point.
    If sMissingFile <> "" Then
      MsgBox("The following parts in the imported data file do not exist:" & vbCrLf & sMissingFile & vbCrLf & vbCrLf & "Therefore, they have been excluded from the job.", MsgBoxStyle.Information, "Router-SELTEVIA Automation")
    End If

    ' Variable failures do not stop the import; the parts were still added and only the listed
    ' variables are missing.
    If sVarErrors <> "" Then
      MsgBox("The following part variables could not be imported:" & vbCrLf & sVarErrors, MsgBoxStyle.Exclamation, "Router-SELTEVIA Automation")
    End If

    Cursor.Current = System.Windows.Forms.Cursors.Default

    ' The wizard closes once the import finishes, whether or not anything was reported.
    Me.Close()


  End Sub


End Class
