' Shows a drive and directory picker, imports DXF files from the chosen directory and edits layer
' names whose values are saved as defaults. Clicking import lists every .dxf file, runs LoadDXF on
' each, and for files accepted by IsAExtSwDXF adds a row built from DXFInfo to
' DataCollection.ImpDataItems; then the form closes. On load, the language id is read from the
' registry, control captions are translated through a filtered DataView, and the layer text boxes
' are filled from file.
Option Strict Off
Option Explicit On
Friend Class frmMain
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Import adds rows to its ImpDataItems, so a caller must assign it before the import button is
	''' clicked.
	''' </summary>
	Public DataCollection As rcIWDataCollection.clsDataCollection
	''' <summary>
	''' Its shared DataView is re-filtered by every GetText call, so each lookup replaces the
	''' previous RowFilter.
	''' </summary>
	Private Translator As New fennoTra.clsData
	''' <summary>
	''' Set in frmMain_Load before SetControlText and Import_Layers_From_File, which both depend on
	''' it.
	''' </summary>
	Private LangId As Integer
	
	Private Sub btnImportExtSwDXFs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnImportExtSwDXFs.Click
        ' The form closes once the import returns, including after a no-files or error message.
        ImportExtSwJob(DirExtSwDir.Path)
		Me.Close()
	End Sub
	
	Private Sub cmdSetAsDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSetAsDefault.Click
        ' The button stays disabled until a layer text box changes again.
        SaveLayers_ToFile(Me)
		cmdSetAsDefault.Enabled = False
	End Sub
	
	Private Sub ImportExtSwJob(ByRef DXFDir As String)

		Dim DXFName() As String
		Dim DXFJobName As String
		Dim DXFCabType As String
		Dim DXFCabNum As String
		Dim DXFPartName As String
		Dim DXFWidth As String
		Dim DXFLength As String
		Dim DXFThickness As String
		Dim DXFMaterial As String
		Dim DXFWorkloc As String
		Dim DXFGraincode As String
		Dim DXFVertcut As String
		Dim DisplayDXF As String
		Dim File As String
		Dim NumFiles As Short
		Dim FileCount As Short
		Dim ImportExtSw As Boolean

		' Dir with a pattern returns the first match and each bare Dir call the next, ending with
		' an empty string; three matches give DXFName(0) to DXFName(2) and NumFiles 3.
		NumFiles = 0
		File = Dir(DXFDir & "\*.dxf")
		If File <> "" Then
			Do While File <> ""
				'get the first file from the .dxf list
				ReDim Preserve DXFName(NumFiles)
				DXFName(NumFiles) = File
				NumFiles = NumFiles + 1
				'increment
				File = Dir
				'Move on to next file
			Loop 
		End If
		
		' UBound runs under Resume Next so an error from an empty list does not jump, and only
		' error number 9 is treated as no files.
		On Error Resume Next
		FileCount = UBound(DXFName)
		If Err.Number = 9 Then
			MsgBox("No DXF files in the current directory!")
			ImportExtSw = False
			Exit Sub
		End If
		' From here any error shows its description and ends the import, while rows already added
		' stay in the collection.
		On Error GoTo ImportExtSw_Err
		For FileCount = 0 To UBound(DXFName)
			' IsAExtSwDXF and DXFInfo are read right after each LoadDXF call, so this order per
			' file is relied on.
			LoadDXF(DXFDir & "\" & DXFName(FileCount))
			
			If IsAExtSwDXF Then
				DisplayDXF = DXFDir & "\" & DXFName(FileCount)
				DXFJobName = DXFInfo.DXFJobName
				DXFCabNum = DXFInfo.DXFCabNum
				DXFPartName = DXFInfo.DXFPartName
				DXFWidth = DXFInfo.DXFWidth
				DXFLength = DXFInfo.DXFLength
				DXFThickness = DXFInfo.DXFThickness
				DXFMaterial = DXFInfo.DXFMaterial
                ' Takes the character just before ".dxf": for "PANEL_G.dxf", length 11, Mid starts
                ' at 7 and yields "G".
                DXFGraincode = Mid(DXFName(FileCount), Len(DXFName(FileCount)) - 4, 1) '= G code from the file.
                DXFVertcut = "0"
                DXFWorkloc = "0"
                DXFCabType = "1"
				
				' Arguments are positional; path, material, part name and cabinet number vary per
				' file, while the rest, including cabinet type and vertical cut, are constants.
				DataCollection.ImpDataItems.Add(DisplayDXF, DXFMaterial, "", "", "", DXFCabType, DXFPartName, "", _
				DXFVertcut, DXFCabNum, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", _
				"", "", "", "", "90", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", 2, 2, "", "", False, _
				0, "Same as Material", False, "0", "")
			End If
		Next FileCount
		ImportExtSw = True
		Exit Sub
ImportExtSw_Err: 
		MsgBox(Err.Description)
	End Sub
	
	Private Sub txtLayers_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLayers.TextChanged
		Dim Index As Short = txtLayers.GetIndex(eventSender)
		' Any edit enables saving the layers as defaults.
		cmdSetAsDefault.Enabled = True
	End Sub
	
	Private Sub DriveExtSwDrive_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DriveExtSwDrive.SelectedIndexChanged
		On Error GoTo DriveErr
		'Change the Directory to the new drive
		DirExtSwDir.Path = DriveExtSwDrive.Drive & "\"
		Exit Sub
DriveErr: 
		' Error 68 means the device is unavailable; other errors exit without a message.
		If Err.Number = 68 Then
			MsgBox("Please Select a Valid Drive.")
		End If
		Exit Sub
	End Sub
	
	Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


        ' A missing setting gives "1", and with Option Strict Off the string is converted to
        ' Integer implicitly.
        LangId = GetSetting("VelneMex", "Language", "val", "1")
        SetControlText(Me)

        ' These fixed captions are applied after the table translation, so for language 2 they
        ' override it.
        Select Case LangId
            Case 2
                Me.lblLayers(0).Text = "工作名称"
                Me.lblLayers(1).Text = "橱柜"
                Me.lblLayers(2).Text = "零件名称"
                Me.lblLayers(3).Text = "宽度"
                Me.lblLayers(4).Text = "长度"
                Me.lblLayers(5).Text = "厚度"
                Me.lblLayers(6).Text = "材料"
        End Select


        FindRCIMDrive()
		'Set the Drive Box to CDrive
		DriveExtSwDrive.Drive = "c:"
		'Set the display path to C:\
		DirExtSwDir.Path = "c:\"
        ' Filling the text boxes raises TextChanged, which enables the button, so it is disabled
        ' again afterwards.
        Import_Layers_From_File(Me, LangId)
		cmdSetAsDefault.Enabled = False
    End Sub



    '********************************************************************************************
    '  Name: SetControlText
    '
    '  Description: Loops through each control on the form.
    '
    '********************************************************************************************
    Private Sub SetControlText(ByVal cntrl As System.Windows.Forms.Control)
        ' Children that have their own children are passed to a recursive call, which translates
        ' them, and the loop below translates them again; the lookup is keyed by name, so both
        ' passes give the same text.
        Dim i As Integer

        'Translate the text of frames, labels, buttons, menu items, checkboxes, option buttons and toolstripbuttons.
        If Strings.Left(cntrl.Name, 3) = "lbl" Or Strings.Left(cntrl.Name, 3) = "btn" Or Strings.Left(cntrl.Name, 3) = "mnu" _
            Or Strings.Left(cntrl.Name, 4) = "cmnu" Or Strings.Left(cntrl.Name, 3) = "opt" Or Strings.Left(cntrl.Name, 3) = "chk" _
            Or Strings.Left(cntrl.Name, 2) = "gb" Or Strings.Left(cntrl.Name, 3) = "tsb" Then
            cntrl.Text = GetText(cntrl.Name, cntrl.Text, LangId)
        End If


        For i = 0 To cntrl.Controls.Count - 1
            If cntrl.Controls(i).Controls.Count > 0 Then
                SetControlText(cntrl.Controls(i))
            End If

            'Translate the text of frames, labels, buttons, menu items, checkboxes, option buttons and toolstripbuttons.
            If Strings.Left(cntrl.Controls(i).Name, 3) = "lbl" Or Strings.Left(cntrl.Controls(i).Name, 3) = "btn" Or Strings.Left(cntrl.Controls(i).Name, 3) = "mnu" _
                Or Strings.Left(cntrl.Controls(i).Name, 4) = "cmnu" Or Strings.Left(cntrl.Controls(i).Name, 3) = "opt" Or Strings.Left(cntrl.Controls(i).Name, 3) = "chk" _
                Or Strings.Left(cntrl.Controls(i).Name, 2) = "gb" Or Strings.Left(cntrl.Controls(i).Name, 3) = "tsb" Then
                cntrl.Controls(i).Text = GetText(cntrl.Controls(i).Name, cntrl.Controls(i).Text, LangId)
            End If
        Next i
    End Sub

    '********************************************************************************************
    '  Name: GetText
    '
    '  Description: Looks up the translated text for the
    '  calling form and control.
    '
    'If no text is found or the lookup fails,
    'the original text is returned.
    '
    '********************************************************************************************
    Private Function GetText(ByVal cntrl As String, ByVal txt As String, ByVal intLangId As Integer) As String
        Dim dv As DataView

        Try
            dv = Translator.dv
            ' Single quotes are doubled so a control name cannot break the filter, e.g. lbl'X
            ' becomes 'lbl''X'.
            dv.RowFilter = "Form = 'frmIWExtreme' AND controlName = '" & cntrl.Replace("'", "''") & "' AND LangId = " & intLangId
            If dv.Count > 0 Then
                ' Only the first matching row is used when several match.
                GetText = dv.Item(0)("ControlText")
            Else
                GetText = txt
            End If
            dv = Nothing

        Catch ex As Exception
            ' Any failure, such as a Translator without data, falls back to the caption passed in.
            GetText = txt
        End Try
    End Function


End Class
