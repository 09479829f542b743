' Reads an AutoCAD DXF text file into module-level arrays, and keeps the small settings file that
' maps seven part-information fields to layers. LoadDXF walks the file as group-code/value pairs
' through readkey and tracks the entity being parsed in a state number. It hands each finished
' entity to WriteObj, which appends it to memDXF or, inside a block definition, to memBLK. Along
' the way it takes the drawing extents from the header, and it fills DXFInfo from TEXT on layer
' INFORMATION, flagging IsAExtSwDXF when every field was found. FindRCIMDrive sets rcimloc, which
' the two layer-file routines need before they are called.
Imports Microsoft.Win32
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Module modDXF
    Public Const BIG = 1.0E+30
    ''' <summary>
    ''' A 2D point; LoadDXF reads Z values (groups 30 to 39) but drops them.
    ''' </summary>
    Public Structure Coord
        Dim x As Double
        Dim y As Double
    End Structure
    ''' <summary>
    ''' One stored entity. eType is LoadDXF's state code (1 LINE, 2 SOLID, 3 POLYLINE, 4 TEXT, 5
    ''' CIRCLE, 7 INSERT, 8 ARC). angle and Ang2 come from groups 50 and 51, and TextHeight from
    ''' group 40.
    ''' </summary>
    Public Structure DXFElem
        Dim eType As Short
        Dim flag As Short
        Dim Layer As String
        Dim Vert() As Coord
        ''' <summary>
        ''' Last used index of Vert, so the point count is nv + 1.
        ''' </summary>
        Dim nv As Short
        Dim Color As Integer
        Dim Text As String
        Dim angle As Single
        Dim TextHeight As Single
        Dim Block As String
        ''' <summary>
        ''' For an INSERT, the name of the block it refers to.
        ''' </summary>
        Dim TextAttrib As String
        Dim Ang2 As Single
    End Structure
    Public Structure rkLayer
        Dim Name As String
        Dim Visible As Boolean
        Dim Color As Integer
    End Structure
    ''' <summary>
    ''' Part fields taken from TEXT on layer INFORMATION; LoadDXF blanks them at the start of each
    ''' load.
    ''' </summary>
    Public Structure ExtSwDXF
        Dim LayerName As String
        Dim DXFJobName As String
        Dim DXFCabNum As String
        Dim DXFPartName As String
        Dim DXFWidth As String
        Dim DXFLength As String
        Dim DXFThickness As String
        Dim DXFMaterial As String
    End Structure
    ''' <summary>
    ''' Rows are fields, column 0 the label and column 1 the layer mapping; the routines here use
    ''' rows 0 to 6 only.
    ''' </summary>
    Public ExtSwLayers(10, 1) As String
    ''' <summary>
    ''' Both arrays are 1-based: ReDim Preserve in WriteObj leaves index 0 unused, so entries run
    ''' from 1 to DXFCount or BLKCount.
    ''' </summary>
    Public memDXF() As DXFElem
    Public memBLK() As DXFElem
    Public DXFCount As Integer
    Public BLKCount As Integer
    Public Layers() As rkLayer
    Public nLayers As Integer
    ''' <summary>
    ''' Distinct block names at indices 1 to nBlocks, filled by SetBlock after a load.
    ''' </summary>
    Public Blocks() As String
    Public nBlocks As Integer
    ''' <summary>
    ''' Set by SetLim from the header's $EXTMIN and $EXTMAX, not measured from the entities.
    ''' </summary>
    Public MaxX As Single
    Public MaxY As Single
    Public MinX As Single
    Public MinY As Single
    Public Canvas As Object
    Public IsAExtSwDXF As Boolean
    ''' <summary>
    ''' Install folder from FindRCIMDrive; the layer-file routines build their path from it.
    ''' </summary>
    Public rcimloc As String
    Public DXFInfo As ExtSwDXF
    ''' <summary>
    ''' Appends one entity, growing the target array by one per call. An empty Block sends it to
    ''' memDXF, any other value to memBLK. iv + 1 points are copied from Vert; LoadDXF only calls
    ''' with iv of 0 or more. QBColor turns the 0 to 14 index from ConvColor into an RGB value, e.g.
    ''' 12 gives light red.
    ''' </summary>
    Sub WriteObj(ByRef state As Short, ByRef iv As Short, ByRef Vert() As Coord, ByRef flag As Short, ByRef Layer As String, ByRef Col As Short, ByRef Text As String, ByRef Ang1 As Single, ByRef TextHeight As Single, ByRef Block As String, ByRef TextAttrib As String, ByRef Ang2 As Single)
        Dim nelem As Short
        Dim i As Short
        If Len(Block) = 0 Then
            DXFCount = DXFCount + 1
            nelem = DXFCount
            ReDim Preserve memDXF(nelem)
            ReDim memDXF(nelem).Vert(iv)
            memDXF(nelem).nv = iv
            memDXF(nelem).eType = state
            memDXF(nelem).flag = flag
            memDXF(nelem).Layer = Layer
            memDXF(nelem).Text = Text
            memDXF(nelem).angle = Ang1
            memDXF(nelem).TextHeight = TextHeight
            memDXF(nelem).Block = Block
            memDXF(nelem).TextAttrib = TextAttrib
            memDXF(nelem).Ang2 = Ang2
            memDXF(nelem).Color = QBColor(Col)
            For i = 0 To iv
                memDXF(nelem).Vert(i) = Vert(i)
            Next i
        Else
            BLKCount = BLKCount + 1
            nelem = BLKCount
            ReDim Preserve memBLK(nelem)
            ReDim memBLK(nelem).Vert(iv)
            memBLK(nelem).nv = iv
            memBLK(nelem).eType = state
            memBLK(nelem).flag = flag
            memBLK(nelem).Layer = Layer
            memBLK(nelem).Text = Text
            memBLK(nelem).angle = Ang1
            memBLK(nelem).TextHeight = TextHeight
            memBLK(nelem).Block = Block
            memBLK(nelem).TextAttrib = TextAttrib
            memBLK(nelem).Ang2 = Ang2
            memBLK(nelem).Color = QBColor(Col)
            For i = 0 To iv
                memBLK(nelem).Vert(i) = Vert(i)
            Next i
        End If
    End Sub
    ''' <summary>
    ''' Reads one DXF pair: the group-code line, parsed with Val so padding spaces are ignored, then
    ''' the value line as is. Each call consumes two lines, so pairs stay aligned only while the
    ''' file holds whole pairs.
    ''' </summary>
    Sub readkey(ByRef FINP As Short, ByRef dxfgroup As Short, ByRef dxfvalue As String)
        Static s As Object
        s = LineInput(FINP)
        dxfgroup = Val(s)
        s = LineInput(FINP)
        dxfvalue = s
    End Sub
    Function ConvColor(ByRef acadColor As Short) As Short
        'convert an acad base color into nc-polaris color index
        'Color WHITE = 7 , vbWhite
        'Color YELLOW = 50
        'Color ORANGE = 42
        'Color RED = 1
        'Color MAGENTA = 6 , vbMagenta
        'Color BROWN = 9 , vbBrown
        'Color DIMGRAY = 8
        'Color GRAY = 16777222 , vbDarkGray
        'Color BLUE = 3 , vbBlue
        'Color GREEN = 4 , vbGreen
        'Color CYAN = 5 , vbCyan
        'Color BLACK = 0 , vbBlack

        Select Case acadColor
            ' Any code not listed falls through and returns 0, the same as 7, so WriteObj stores
            ' QBColor(0), black.
            Case 7
                ConvColor = 0
            Case 50
                ConvColor = 1
            Case 42
                ConvColor = 2
            Case 45
                ConvColor = 3
            Case 34
                ConvColor = 4
            Case 55
                ConvColor = 5
            Case 38
                ConvColor = 6
            Case 9
                ConvColor = 7
            Case 8
                ConvColor = 8
            Case 5
                ConvColor = 9
            Case 3
                ConvColor = 10
            Case 4
                ConvColor = 11
            Case 1
                ConvColor = 12
            Case 6
                ConvColor = 13
            Case 2
                ConvColor = 14
        End Select

    End Function
    ''' <summary>
    ''' Parses the whole file, replacing earlier entities, block names and DXFInfo. An entity's
    ''' pairs are gathered into LV and the scalar locals. It is written only when the next group 0
    ''' record arrives, the first point at which all its pairs have been read. Entities that never
    ''' received a coordinate are not written.
    ''' </summary>
    Sub LoadDXF(ByRef Namedxf As String)
        Dim Arg1, Arg2, H As Single
        ' Vertex buffer for the entity in progress, indices 0 to 1000; a polyline with more than
        ' 1001 points raises an index error and goes to ErrBox.
        Dim LV As Coord() = New Coord(1000) {}
        Dim dxfgroup As Short
        Dim dxfvalue As String
        Dim fsigno1, id As Object
        Dim state As Short
        Dim flag As Short
        Dim cont As Short
        Dim indcol As Short
        Dim Layer As String
        Dim Text, TextAttrib As String
        ' Layer of the most recent TEXT; it is not cleared between entities.
        Dim CamBam As Object
        Dim Block As String
        Dim FINP As Short
        Dim IsEndSec As Boolean

        IsAExtSwDXF = False
        DXFInfo.LayerName = ""
        DXFInfo.DXFJobName = ""
        DXFInfo.DXFCabNum = ""
        DXFInfo.DXFPartName = ""
        DXFInfo.DXFWidth = ""
        DXFInfo.DXFLength = ""
        DXFInfo.DXFThickness = ""
        DXFInfo.DXFMaterial = ""

        ' From here on any runtime error, including reading past the end of a truncated file,
        ' shows the Abort/Retry/Ignore box below.
        On Error GoTo ErrBox
        Erase memDXF
        DXFCount = 0
        Erase memBLK
        BLKCount = 0
        Erase Blocks
        nBlocks = 0
        Cursor.Current = Cursors.WaitCursor
        FINP = FreeFile()
        FileOpen(FINP, Namedxf, OpenMode.Input, )
        state = 0
        IsEndSec = False
        Do Until EOF(FINP)
            readkey(FINP, dxfgroup, dxfvalue)
            Application.DoEvents()
            ' cont = -1 makes the $EXTMIN pair land in LV(0). $EXTMAX keeps cont, so its pair
            ' lands in LV(1), and its 20 code with state 26 calls SetLim. E.g. $EXTMIN 0,0 and
            ' $EXTMAX 600,400 give MinX 0, MinY 0, MaxX 600, MaxY 400.
            If dxfgroup = 9 And dxfvalue = "$EXTMIN" Then
                cont = -1
                state = 25
            ElseIf dxfgroup = 9 And dxfvalue = "$EXTMAX" Then
                state = 26
            End If
            ' Group 66 = 1 sets fsigno1, holding back the write at each group 0 until the SEQEND
            ' that closes the sequence.
            If fsigno1 And dxfvalue = "SEQEND" Then
                fsigno1 = False
            End If
            If state <> 9 Then
                ' Skipped while nothing is pending (state 0), in a BLOCK header (state 6), between
                ' VERTEX records, or before any coordinate (cont -1). SEQEND with coordinates
                ' always writes. This must run before the type check below, which overwrites state
                ' with the new record's type.
                If (Not (fsigno1) And (dxfgroup = 0 And state <> 0 And state <> 6 And dxfvalue <> "VERTEX" And cont >= 0)) Or (dxfvalue = "SEQEND" And cont >= 0) Then
                    'scrive le caratteristiche dell'oggetto
                    WriteObj(state, cont, LV, flag, Layer, indcol, Text, Arg1, H, Block, TextAttrib, Arg2)
                    ' Every per-entity value is reset so nothing carries into the next entity.
                    ' Block is not reset, so entities keep going to memBLK until ENDBLK.
                    Array.Clear(LV, 0, LV.Length)
                    cont = -1
                    state = 0
                    flag = 0
                    indcol = 0
                    Text = ""
                    Layer = ""
                    Arg1 = 0
                    Arg2 = 0
                    H = 0
                    TextAttrib = ""
                End If
            Else
                ' Layer table entries are never written; at each group 0 only colour and layer
                ' name are reset.
                If dxfgroup = 0 Then
                    indcol = 0
                    Layer = ""
                End If
            End If
            If dxfgroup = 0 Then
                If dxfvalue = "LINE" Then
                    cont = -1
                    state = 1
                ElseIf dxfvalue = "SOLID" Then
                    cont = -1
                    state = 2
                ElseIf dxfvalue = "POLYLINE" Then
                    ' Reads the polyline header's own pairs up to the first VERTEX, keeping only
                    ' group 70. Its 8, 62 and 66 are consumed here, so the stored layer and colour
                    ' come from the vertex records and fsigno1 stays unset.
                    Do
                        readkey(FINP, dxfgroup, dxfvalue)
                        If dxfgroup = 70 Then
                            flag = Val(dxfvalue)
                        End If
                    Loop Until dxfvalue = "VERTEX"
                    state = 3
                    cont = -1
                ElseIf dxfvalue = "TEXT" Then
                    cont = -1
                    state = 4
                ElseIf dxfvalue = "CIRCLE" Then
                    state = 5
                    cont = -1
                ElseIf dxfvalue = "ARC" Then
                    state = 8
                    cont = -1
                ElseIf dxfvalue = "LAYER" Then
                    state = 9
                    cont = -1
                ElseIf dxfvalue = "BLOCK" Then
                    ' Its group 2 name goes to Block, which routes every later entity to memBLK.
                    state = 6
                ElseIf dxfvalue = "INSERT" Then
                    state = 7
                ElseIf dxfvalue = "ENDBLK" Then
                    Block = ""
                    state = 0
                End If
            End If
            'skip object definitions
            If state = 0 Or dxfgroup = 0 Or dxfgroup > 80 Then GoTo NextLine
            Select Case dxfgroup
                Case 1
                    Text = dxfvalue
                    ' Only TEXT on layer INFORMATION, in any case, feeds DXFInfo. The first three
                    ' characters pick the field and a fixed offset cuts off the prefix, e.g.
                    ' "Width 600" read from character 7 gives "600". CamBam comes from group 8, so
                    ' group 8 must precede group 1 in the same TEXT.
                    If state = 4 Then

                        Select Case UCase(CamBam)
                            Case "INFORMATION"
                                Select Case Mid(Text, 1, 3)
                                    Case "Job"
                                        DXFInfo.DXFJobName = Mid(dxfvalue, 9)
                                    Case "Cab"
                                        DXFInfo.DXFCabNum = Mid(dxfvalue, 16)
                                    Case "Par"
                                        DXFInfo.DXFPartName = Mid(dxfvalue, 11)
                                    Case "Wid"
                                        DXFInfo.DXFWidth = Mid(dxfvalue, 7)
                                    Case "Len"
                                        DXFInfo.DXFLength = Mid(dxfvalue, 8)
                                    Case "Thi"
                                        DXFInfo.DXFThickness = Mid(dxfvalue, 11)
                                    Case "Mat"
                                        DXFInfo.DXFMaterial = Mid(dxfvalue, 10)
                                End Select
                        End Select


                    End If
                ' Group 2 is the block name for BLOCK, the referenced block for INSERT and the
                ' layer name in the layer table.
                Case 2
                    If state = 6 Then
                        Block = dxfvalue
                    ElseIf state = 7 Then
                        TextAttrib = dxfvalue
                    ElseIf state = 9 Then
                        Layer = dxfvalue
                    End If
                Case 8
                    Layer = dxfvalue
                    If state = 4 Then
                        CamBam = Layer
                    End If
                ' Each x code opens a new point, so a LINE's 10 and 11 become LV(0) and LV(1) and
                ' each VERTEX adds one polyline point.
                Case 10, 11, 12, 13, 14, 15, 16, 17, 18, 19
                    cont = cont + 1
                    LV(cont).x = Val(dxfvalue)
                ' y belongs to the point opened by the preceding x code.
                Case 20, 21, 22, 23, 24, 25, 26, 27, 28, 29
                    LV(cont).y = Val(dxfvalue)
                    If state = 26 Then
                        Call SetLim(LV)
                        state = 0
                        cont = -1
                    End If
                Case 30, 31, 32, 33, 34, 35, 36, 37, 38, 39
                Case 62
                    ' Converted at once, so indcol holds the QBColor index, not the AutoCAD
                    ' number.
                    indcol = Val(dxfvalue)
                    indcol = ConvColor(indcol)
                Case 66
                    ' cont restarts at -1, so the points of the following sequence fill LV from
                    ' index 0.
                    fsigno1 = Val(dxfvalue) = 1
                    If fsigno1 Then
                        cont = -1
                    End If
                ' Text height for TEXT, radius for CIRCLE and ARC.
                Case 40
                    H = Val(dxfvalue)
                ' Text rotation or arc start angle; 51 is the arc end angle.
                Case 50
                    Arg1 = Val(dxfvalue)
                Case 51
                    Arg2 = Val(dxfvalue)
            End Select
NextLine:
        Loop
        FileClose()
        ' IsAExtSwDXF is set only when all seven part fields were filled.
        If DXFInfo.DXFJobName <> "" And DXFInfo.DXFCabNum <> "" And DXFInfo.DXFPartName <> "" And DXFInfo.DXFWidth <> "" And DXFInfo.DXFWidth <> "" And DXFInfo.DXFLength <> "" And DXFInfo.DXFThickness <> "" And DXFInfo.DXFMaterial <> "" Then

            IsAExtSwDXF = True
        End If

        ' Collects the distinct block names found in memBLK into Blocks.
        For id = 1 To BLKCount
            SetBlock(memBLK(id).Block)
        Next id

        Cursor.Current = Cursors.Default
        Exit Sub

' Ignore resumes after the failing statement, Retry runs it again, Abort closes all open files and
' leaves with whatever was read so far.
ErrBox:
        Dim ret2 As Object
        ret2 = MsgBox(CStr(Err.Number) & " " & Err.Description, MsgBoxStyle.AbortRetryIgnore, "Error")
        If ret2 = MsgBoxResult.Ignore Then
            Resume Next
        ElseIf ret2 = MsgBoxResult.Abort Then
            FileClose()
            Exit Sub
        ElseIf ret2 = MsgBoxResult.Retry Then
            Resume
        End If
    End Sub
    ''' <summary>
    ''' Expects vert(0) to hold $EXTMIN and vert(1) $EXTMAX; values narrow from Double to Single.
    ''' </summary>
    Private Sub SetLim(ByVal vert() As Coord)
        MinX = vert(0).x
        MinY = vert(0).y
        MaxX = vert(1).x
        MaxY = vert(1).y
    End Sub
    ''' <summary>
    ''' A linear search skips names already present, so Blocks keeps each name once, in first-seen
    ''' order.
    ''' </summary>
    Public Sub SetBlock(ByRef Block As String)
        Dim id As Integer
        On Error Resume Next
        For id = 1 To nBlocks
            If Blocks(id) = Block Then
                Exit Sub
            End If
        Next id
        nBlocks = nBlocks + 1
        ReDim Preserve Blocks(nBlocks)
        Blocks(nBlocks) = Block
    End Sub
    Public Function FindRCIMDrive() As String
        ' Registry.GetValue returns the default when the value is missing but Nothing when the key
        ' itself is absent, so the next line covers that case too.
        rcimloc = Registry.GetValue("HKEY_CURRENT_USER\Software\NC Fenmebex\NC Polaris", "NCPLocation", "C:\Router-SELTEVIA")
        If rcimloc Is Nothing Then rcimloc = "C:\Router-SELTEVIA"
        Return rcimloc
    End Function
    ''' <summary>
    ''' Copies the seven label and mapping pairs from the form into ExtSwLayers. The file is
    ''' overwritten with one trimmed line per pair in the form "label,MAPPING", with the mapping
    ''' upper-cased.
    ''' </summary>
    Public Sub SaveLayers_ToFile(ByVal frmMain As frmMain)
        'Save User inputs to extsoft_layers.dat in \automation\
        Dim FINP As Short
        Dim i As Short
        Dim printout(0) As Object
        FINP = FreeFile()
        FileOpen(FINP, rcimloc & "\automation\extsoft_layers.dat", OpenMode.Output) 'Creates the file in C:\Router-SELTEVIA\Automation
        For i = 0 To 6
            ExtSwLayers(i, 0) = frmMain.lblLayers(i).Text
            ExtSwLayers(i, 1) = frmMain.txtLayers(i).Text
            printout(0) = LTrim(RTrim(ExtSwLayers(i, 0))) & "," & UCase(LTrim(RTrim(ExtSwLayers(i, 1))))
            PrintLine(FINP, printout)
        Next i
        FileClose(FINP)
    End Sub
    Public Sub Import_Layers_From_File(ByVal frmMain As frmMain, ByVal LangId As Integer)
        'Read the lines "label,MAPPING" written by SaveLayers_ToFile back into the form
        Dim FINP As Short
        Dim i As Short
        Dim sLine As String
        ' Until the user saves, the labels name the seven fields LoadDXF reads from layer INFORMATION.
        Dim sDefaults() As String = {"Job Name", "Cabinet Number", "Part Name", "Width", "Length", "Thickness", "Material"}
        For i = 0 To 6
            ExtSwLayers(i, 0) = sDefaults(i)
            ExtSwLayers(i, 1) = "INFORMATION"
        Next i
        ' Without the file, or for rows past its last line, the defaults above stay.
        If Dir(rcimloc & "\automation\extsoft_layers.dat") <> "" Then
            FINP = FreeFile()
            FileOpen(FINP, rcimloc & "\automation\extsoft_layers.dat", OpenMode.Input)
            For i = 0 To 6
                If EOF(FINP) Then Exit For
                sLine = LineInput(FINP)
                ' Splits at the first comma; the appended comma makes a line without one give the
                ' whole line as label and an empty mapping. E.g. "Width,INFORMATION" finds the
                ' comma at 6, giving "Width" and "INFORMATION".
                ExtSwLayers(i, 0) = Left(sLine, InStr(sLine & ",", ",") - 1)
                ExtSwLayers(i, 1) = Mid(sLine, InStr(sLine & ",", ",") + 1)
            Next i
            FileClose(FINP)
        End If
        For i = 0 To 6
            ' Other languages keep the captions the form has already set.
            If LangId <> 2 Then frmMain.lblLayers(i).Text = ExtSwLayers(i, 0)
            frmMain.txtLayers(i).Text = ExtSwLayers(i, 1)
        Next i
    End Sub

End Module
