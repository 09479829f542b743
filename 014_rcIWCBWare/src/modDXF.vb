Imports Microsoft.Win32
''' <summary>
''' The layer names of the wizard and the reading of the CabnetWare DXF files: each field of a part
''' is the TEXT that the drawing holds on the layer named for that field.
''' </summary>
Module modDXF
    Public Structure CbWareDXF
        Dim DXFPartName As String
        Dim DXFMaterial As String
        Dim DXFDesc As String
        Dim DXFQty As String
        Dim DXFEdge1 As String
        Dim DXFEdge2 As String
        Dim DXFEdge3 As String
        Dim DXFEdge4 As String
    End Structure
    ' Rows in the order of the form's boxes: Part Name, Material, Description, Quantity,
    ' Label Field 1-4. Column 0 is the caption, column 1 the layer name.
    Public CBWareLayers(7, 1) As String
    Public IsACbWareDxf As Boolean
    Public rcimloc As String
    Public DXFInfo As CbWareDXF

    Public Function FindRCIMDrive() As String
        rcimloc = Registry.GetValue("HKEY_CURRENT_USER\Software\NC Fenmebex\NC Polaris", "NCPLocation", "C:\Router-SELTEVIA")
        Return rcimloc
    End Function

    ''' <summary>
    ''' Reads the TEXT entities of the drawing into DXFInfo. The drawing counts as CabnetWare output
    ''' when it names a part, its material and its quantity.
    ''' </summary>
    Sub LoadDXF(ByRef Namedxf As String)
        Dim sLines() As String = IO.File.ReadAllLines(Namedxf)
        Dim sValues(7) As String
        Dim bText As Boolean
        Dim sLayer As String = ""
        Dim sText As String = ""
        Dim i, j As Integer

        ' A DXF file is a list of group code / value line pairs; group 0 starts an entity.
        For i = 0 To sLines.Length - 1 Step 2
            If i = sLines.Length - 1 OrElse Val(sLines(i)) = 0 Then
                If bText Then
                    ' The first text found on a layer gives its field.
                    For j = 0 To 7
                        If CBWareLayers(j, 1) <> "" AndAlso UCase(sLayer) = UCase(CBWareLayers(j, 1)) AndAlso sValues(j) = "" Then sValues(j) = Trim(sText)
                    Next j
                End If
                If i < sLines.Length - 1 Then bText = UCase(Trim(sLines(i + 1))) = "TEXT"
                sLayer = ""
                sText = ""
            ElseIf Val(sLines(i)) = 8 Then
                sLayer = Trim(sLines(i + 1))
            ElseIf Val(sLines(i)) = 1 Then
                sText = sLines(i + 1)
            End If
        Next i
        DXFInfo.DXFPartName = sValues(0)
        DXFInfo.DXFMaterial = sValues(1)
        DXFInfo.DXFDesc = sValues(2)
        DXFInfo.DXFQty = sValues(3)
        DXFInfo.DXFEdge1 = sValues(4)
        DXFInfo.DXFEdge2 = sValues(5)
        DXFInfo.DXFEdge3 = sValues(6)
        DXFInfo.DXFEdge4 = sValues(7)
        IsACbWareDxf = sValues(0) <> "" And sValues(1) <> "" And sValues(3) <> ""
    End Sub

    Public Sub SaveLayers_ToFile(ByVal frmMain As frmMain)
        'Save User inputs to cbware_layers.dat in \automation\ as lines "label,MAPPING"
        Dim FINP As Short
        Dim i As Short
        FINP = FreeFile()
        FileOpen(FINP, rcimloc & "\automation\cbware_layers.dat", OpenMode.Output)
        For i = 0 To 7
            CBWareLayers(i, 0) = Trim(frmMain.lblLayers(i).Text)
            CBWareLayers(i, 1) = UCase(Trim(frmMain.txtLayers(i).Text))
            PrintLine(FINP, CBWareLayers(i, 0) & "," & CBWareLayers(i, 1))
        Next i
        FileClose(FINP)
    End Sub

    Public Sub Import_Layers_From_File(ByVal frmMain As frmMain, ByVal LangId As Integer)
        'Read the layer names saved by SaveLayers_ToFile back into the form
        Dim FINP As Short
        Dim i As Short
        Dim sLine As String
        For i = 0 To 7
            CBWareLayers(i, 0) = frmMain.lblLayers(i).Text
            CBWareLayers(i, 1) = ""
        Next i
        If Dir(rcimloc & "\automation\cbware_layers.dat") <> "" Then
            FINP = FreeFile()
            FileOpen(FINP, rcimloc & "\automation\cbware_layers.dat", OpenMode.Input)
            For i = 0 To 7
                If EOF(FINP) Then Exit For
                sLine = LineInput(FINP)
                CBWareLayers(i, 0) = Left(sLine, InStr(sLine & ",", ",") - 1)
                CBWareLayers(i, 1) = Mid(sLine, InStr(sLine & ",", ",") + 1)
            Next i
            FileClose(FINP)
        End If
        For i = 0 To 7
            ' Other languages keep the captions the form has already set.
            If LangId <> 2 Then frmMain.lblLayers(i).Text = CBWareLayers(i, 0)
            frmMain.txtLayers(i).Text = CBWareLayers(i, 1)
        Next i
    End Sub
End Module
