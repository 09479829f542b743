' Lets the user pick a drive and folder, then loads each .dxf file in that folder and adds a
' record for every file the loader flags to DataCollection's import items before the form closes.
' On load it reads a language setting, translates control captions through the Translator data
' view, and fills the layer text fields from a file. Editing any layer field enables the
' save-as-default button, which writes the fields back and disables itself again. DataCollection
' must be assigned before the import button is used, since ImportCBWareJob dereferences it.
Option Strict Off
Option Explicit On
Imports rcIWDataCollection
Friend Class frmMain
	Inherits System.Windows.Forms.Form
    Public DataCollection As clsDataCollection
    Dim Translator As New fennoTra.clsData
    Private LangId As Integer
    Private Sub btnImportCbwareDXFs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnImportCbwareDXFs.Click
        ' The extra parentheses make the path an expression, so the ByRef parameter cannot write
        ' back into the folder control's property.
        Call ImportCBWareJob((DirCBWareDir.Path))
        ' The form closes even when the import stopped on an error, because ImportCBWareJob
        ' handles its own errors.
        Me.Close()
    End Sub
    Private Sub cmdSetAsDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSetAsDefault.Click
        Call SaveLayers_ToFile(Me)
        cmdSetAsDefault.Enabled = False
    End Sub
    Private Sub ImportCBWareJob(ByRef DXFDir As String)
        Dim FileList() As String
        Dim Ln As Short
        Dim TotalDxfs, CurrentDXF As Short
        Dim FileName, RadiusNum As String
        Dim Both_Sides As Boolean
        Dim Description As String
        Dim Quantity As String
        Dim Material As String
        Dim Edge1, edge2, edge3, edge4 As String
        CurrentDXF = 0
        ' Dir with a pattern starts the listing, and each later Dir() with no argument returns the
        ' next match until it returns an empty string.
        FileName = Dir(DXFDir & "\*.dxf")
        If FileName <> "" Then
            Do While FileName <> ""
                ReDim Preserve FileList(CurrentDXF)
                FileList(CurrentDXF) = FileName
                CurrentDXF = CurrentDXF + 1
                FileName = Dir()
            Loop
        End If
        ' When no file matched, FileList was never dimensioned, so UBound raises error 9, which is
        ' caught here and reported.
        On Error Resume Next
        TotalDxfs = UBound(FileList)
        If Err.Number = 9 Then
            MsgBox("No DXF files in the current directory!")
            Both_Sides = False
            Exit Sub
        End If
        On Error GoTo ErrorTrap
        ' An error anywhere in this loop stops the remaining files, but records already added stay
        ' in the collection.
        For Ln = 0 To UBound(FileList)
            Call LoadDXF(DXFDir & "\" & FileList(Ln))
            If IsACbWareDxf Then
                FileName = DXFDir & "\" & FileList(Ln)
                Material = DXFInfo.DXFMaterial
                Quantity = DXFInfo.DXFQty
                Description = DXFInfo.DXFDesc
                Edge1 = DXFInfo.DXFEdge1
                edge2 = DXFInfo.DXFEdge2
                edge3 = DXFInfo.DXFEdge3
                edge4 = DXFInfo.DXFEdge4
                ' Reads the character just before ".dxf". For "door1.dxf" (length 9) it takes
                ' position 5, "1", giving RadiusNum "2". Any other character, including letters,
                ' gives "0".
                Select Case Mid(FileList(Ln), Len(FileList(Ln)) - 4, 1)
                    Case "1" : RadiusNum = "2"
                    Case "3" : RadiusNum = "2"
                    Case "5" : RadiusNum = "2"
                    Case Else : RadiusNum = "0"
                End Select
                Dim Radius_Only As String
                Radius_Only = "0"
                With DataCollection.ImpDataItems
                    ' The arguments are positional: path, material, quantity, description, radius
                    ' and the four edges fill the early slots, and every other slot gets a fixed
                    ' default.
                    .Add(FileName, Material, "", "", "", Quantity, Description, "", RadiusNum, Edge1, edge2, edge3, edge4, _
                              "", "", "", "", "", "", "", "", "", "", "", _
                              "", "", "", "", "", "", "", "", "", "", _
                              "90", "", "", "", "", "", "", "", "", "", _
                              "", "", "", "", "", "", "", "", 2, 2, "", "", 1, 0, _
                              "Same as Material", False, "0", "")
                End With
            End If
        Next
        Both_Sides = True
        Exit Sub

ErrorTrap:
        MsgBox(Err.Description)
    End Sub
    Private Sub txtLayers_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLayers.TextChanged
        Dim Index As Short = txtLayers.GetIndex(eventSender)
        ' Any edit to any layer field makes the current values savable.
        cmdSetAsDefault.Enabled = True
    End Sub
    Private Sub DriveCBWareDrive_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DriveCBWareDrive.SelectedIndexChanged
        On Error GoTo L1
        DirCBWareDir.Path = DriveCBWareDrive.Drive
Ok:
        Exit Sub
L1:
        ' Error 68 (device unavailable) gets a message. Any other error is passed over silently,
        ' and both paths leave through Ok.
        If Err.Number = 68 Then
            MsgBox("Please Select a Valid Drive.")
            Resume Ok
        End If
        Resume Ok
    End Sub
    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' GetSetting returns a string, and with Option Strict Off it converts implicitly to the
        ' Integer LangId.
        LangId = GetSetting("Mac2Code", "Language", "val", "1")
        SetControlText(Me)
        ' Only language 2 overrides the layer labels with hard-coded captions, and this runs after
        ' the table-driven translation.
        Select Case LangId
            Case 2
                lblLayers(0).Text = "零件名称"
                lblLayers(1).Text = "材料"
                lblLayers(2).Text = "描述"
                lblLayers(3).Text = "数量"
                lblLayers(4).Text = "标签域1"
                lblLayers(5).Text = "标签域2"
                lblLayers(6).Text = "标签域3"
                lblLayers(7).Text = "标签域4"
        End Select
        Call FindRCIMDrive()
        DriveCBWareDrive.Drive() = "c:"
        DirCBWareDir.Path() = "c:\"

        Call Import_Layers_From_File(Me, LangId)

        ' Disabled last, so the button starts off even if filling the layer fields raised
        ' TextChanged.
        cmdSetAsDefault.Enabled = False

    End Sub
    Private Sub SetControlText(ByVal cntrl As System.Windows.Forms.Control)

        ' The control passed in is translated first, then each direct child. Children that have
        ' their own children are handled recursively as well.
        If Strings.Left(cntrl.Name, 3) = "lbl" _
                Or Strings.Left(cntrl.Name, 3) = "btn" _
                Or Strings.Left(cntrl.Name, 3) = "mnu" _
                Or Strings.Left(cntrl.Name, 4) = "cmnu" _
                Or Strings.Left(cntrl.Name, 3) = "opt" _
                Or Strings.Left(cntrl.Name, 3) = "chk" _
                Or Strings.Left(cntrl.Name, 2) = "gb" _
                Or Strings.Left(cntrl.Name, 3) = "tsb" Then
            cntrl.Text = GetText(cntrl.Name, cntrl.Text, LangId)
        End If

        Dim i As Integer
        For i = 0 To cntrl.Controls.Count - 1
            If cntrl.Controls.Item(i).Controls.Count > 0 Then SetControlText(cntrl.Controls.Item(i))

            If Strings.Left(cntrl.Controls.Item(i).Name, 3) = "lbl" _
                    Or Strings.Left(cntrl.Controls.Item(i).Name, 3) = "btn" _
                    Or Strings.Left(cntrl.Controls.Item(i).Name, 3) = "mnu" _
                    Or Strings.Left(cntrl.Controls.Item(i).Name, 4) = "cmnu" _
                    Or Strings.Left(cntrl.Controls.Item(i).Name, 3) = "opt" _
                    Or Strings.Left(cntrl.Controls.Item(i).Name, 3) = "chk" _
                    Or Strings.Left(cntrl.Controls.Item(i).Name, 2) = "gb" _
                    Or Strings.Left(cntrl.Controls.Item(i).Name, 3) = "tsb" Then
                cntrl.Controls.Item(i).Text = GetText(cntrl.Controls.Item(i).Name, cntrl.Controls.Item(i).Text, LangId)
            End If
        Next i
    End Sub
    Private Function GetText(ByVal cntrl As String, ByVal txt As String, ByVal intLangId As Integer) As String
        Try
            With Translator.dv
                ' The filter is built by concatenation, so a control name containing a quote makes
                ' the expression invalid. The Catch then keeps the current text.
                .RowFilter = "Form = 'frmIWCBWare' AND controlName = '" & cntrl & "' AND LangId = " & intLangId
                If .Count > 0 Then
                    ' When several rows match, the first row in the view wins.
                    GetText = .Item(0).Item("ControlText")
                Else
                    GetText = txt
                End If
            End With
        Catch ex As Exception
            Return txt
        End Try
    End Function

End Class
