' Keeps two naming orders for the job in step with two groups of radio buttons, one for part names
' and one for CNC sheet names, and shows a sample name for each. Each radio handler writes a
' numeric code for its slot into the first job row, in NameSpace1 to NameSpace5 or CNCNameSpace1
' to CNCNameSpace5, and then calls GenName or GenCNCName. GenName builds a nine-character order
' key with GenNameKey, renders the sample part name and rewrites PassedPartName on the part rows.
' GenCNCName builds a five-digit key with GenCNCKey and renders only the sample sheet name. Two
' job-setting handlers stop the single-part and ShapeDone-part flags from both being set, and a
' pair of helpers switch the bridge inputs on or off together.
Imports System.Data.SqlClient
Imports rcVersion.Versioning
Imports telvoDex.SQL
Imports System.ServiceProcess
Imports System.Configuration     '********Requires Add Reference to System.configuration under Projects

Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form


#Region "Utility"

    ''' <summary>
    ''' Turns on the four bridge text boxes together with their labels, so each input and its
    ''' caption share one state. DisableBridgeControls has to list the same eight controls for the
    ''' two helpers to stay exact opposites.
    ''' </summary>
    Private Sub EnableBridgeControls()
        With Me
            .txtBridgeWidth.Enabled = True
            .txtMinBridgeAngle.Enabled = True
            .txtMaxBridgesPerPart.Enabled = True
            .txtMinCornerOffset.Enabled = True

            .lblBridgeWidth.Enabled = True
            .lblMinAngle.Enabled = True
            .lblMaxBridgesPerPart.Enabled = True
            .lblMinCornerOffset.Enabled = True

        End With
    End Sub

    ''' <summary>
    ''' Mirror of EnableBridgeControls: greys out the same four text boxes and four labels, so a
    ''' later enable restores exactly what this turns off.
    ''' </summary>
    Private Sub DisableBridgeControls()
        With Me
            .txtBridgeWidth.Enabled = False
            .txtMinBridgeAngle.Enabled = False
            .txtMaxBridgesPerPart.Enabled = False
            .txtMinCornerOffset.Enabled = False

            .lblBridgeWidth.Enabled = False
            .lblMinAngle.Enabled = False
            .lblMaxBridgesPerPart.Enabled = False
            .lblMinCornerOffset.Enabled = False
        End With
    End Sub

#End Region


#Region "Job Settings"


    ''' <summary>
    ''' Runs when the single-part option is checked and when it is unchecked. When it becomes
    ''' checked, clearing the ShapeDone box first fires that box's own handler, which stores False
    ''' in PartShapeDone. The two writes below then store the final pair, so this path never leaves
    ''' both flags True in the job row.
    ''' </summary>
    Private Sub optCodeAsSinglePart_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optCodeAsSinglePart.CheckedChanged
        If Me.optCodeAsSinglePart.Checked Then
            Me.chkEnableShapeDonePart.Checked = False
        End If
        ' Written on every change, so CodeAsSinglePart follows the option whether it was just
        ' checked or just unchecked.
        Data.dvJobRecords.Item(0)("CodeAsSinglePart") = Me.optCodeAsSinglePart.Checked
        Data.dvJobRecords.Item(0)("PartShapeDone") = Me.chkEnableShapeDonePart.Checked
    End Sub

    ''' <summary>
    ''' Rejects ShapeDone while the single-part option is checked. Setting Checked to False inside
    ''' this handler fires the handler again. That nested run skips the outer If and writes False to
    ''' PartShapeDone; this run then shows the message and writes False once more.
    ''' </summary>
    Private Sub chkEnableShapeDonePart_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEnableShapeDonePart.CheckedChanged
        If Me.chkEnableShapeDonePart.Checked Then
            If Me.optCodeAsSinglePart.Checked Then
                Me.chkEnableShapeDonePart.Checked = False
                ' Every branch shows the same English text, so the message does not change with
                ' LanguageId.
                Select Case Data.Defaults.LanguageId
                    Case LanguageIDs.ENG
                        MessageBox.Show("ShapeDone Part is not possible when Code This Single Part is selected.", MSGBOX_CAPTION, MessageBoxButtons.OK)
                    Case LanguageIDs.CHS
                        MessageBox.Show("ShapeDone Part is not possible when Code This Single Part is selected.", MSGBOX_CAPTION, MessageBoxButtons.OK)
                    Case Else
                        MessageBox.Show("ShapeDone Part is not possible when Code This Single Part is selected.", MSGBOX_CAPTION, MessageBoxButtons.OK)
                End Select
            End If
        End If

        ' Runs on every change of the box, including the nested one above, so PartShapeDone ends
        ' equal to the box's final state.
        Data.dvJobRecords.Item(0)("PartShapeDone") = Me.chkEnableShapeDonePart.Checked
    End Sub


    ''' <summary>
    ''' The order key comes from the radio buttons through GenNameKey(False), not from the NameSpace
    ''' columns the handlers just wrote, so the names follow what is on screen. Nothing is renamed
    ''' unless the key is complete; when it is, the sample box and the PassedPartName column of each
    ''' part row are rewritten.
    ''' </summary>
    Private Sub GenName()
        Dim strNameKeyOrder As String, intCount As Integer
        '************************************************
        'This is run when initial settings are made to
        'establish how job names are made. They are not
        'run again after subsequent label changes in
        'order to allow for custom name editing
        '************************************************
        On Error GoTo ErrHandler
        '************
        '********PART********
        '************
        strNameKeyOrder = GenNameKey(False)
        ' A complete key has nine characters: one digit for slot 1 plus two for each of slots 2 to
        ' 5. For example, PartName, Material, Label1, None and None give "1" & "03" & "10" & "08"
        ' & "08" = "103100808". If slot 1 has no choice, its part is Nothing, the key has eight
        ' characters and this block is skipped. An error inside GenNameKey returns Nothing, whose
        ' Len is 0.
        If Len(strNameKeyOrder) = 9 Then
            'Set first part name
            Me.txtSamplePartName.Text = Utilities.GenPartName( _
                                                                PARTNAME, _
                                                                "1", _
                                                                MATERIAL, _
                                                                XDIM, _
                                                                YDIM, _
                                                                ZDIM, _
                                                                Qty, _
                                                                GenNameKey(False), _
                                                                Me.txtCustomDelimiter2.Text, _
                                                                Me.txtCustomDelimiter3.Text, _
                                                                Me.txtCustomDelimiter4.Text, _
                                                                Me.txtCustomDelimiter5.Text, _
                                                                Data.dvJobRecords.Item(0)("JobName"), _
                                                                False, _
                                                                Me.txtGenericLabel1.Text, _
                                                                Me.txtGenericLabel2.Text, _
                                                                Me.txtGenericLabel3.Text, _
                                                                Me.txtGenericLabel4.Text)
            'Mass update part records
            With Data.dvPartRecords
                ' GenNameKey(False) is called again for every row and returns the same key each
                ' time, so all rows use one order. With no part rows the loop body never runs and
                ' only the sample changes.
                For intCount = 0 To .Count - 1
                    ' The sample uses fixed example values and the label text boxes, while each
                    ' part row is named from its own name, number, material code, dimensions,
                    ' quantity and LabelInfo1 to LabelInfo4. A DBNull in those columns is taken
                    ' as an empty value.
                    .Item(intCount)("PassedPartName") = Utilities.GenPartName( _
                                                                       Utilities.StripExt(Utilities.GetPartNameFromPath(.Item(intCount)("PartName").ToString)), _
                                                                       .Item(intCount)("PartNum").ToString, _
                                                                       Data.ReturnMaterialCode(.Item(intCount)("PartMaterial").ToString), _
                                                                       .Item(intCount)("XDim").ToString, _
                                                                       .Item(intCount)("YDim").ToString, _
                                                                       .Item(intCount)("ZDim").ToString, _
                                                                       .Item(intCount)("qty").ToString, _
                                                                       GenNameKey(False), _
                                                                       Me.txtCustomDelimiter2.Text, _
                                                                       Me.txtCustomDelimiter3.Text, _
                                                                       Me.txtCustomDelimiter4.Text, _
                                                                       Me.txtCustomDelimiter5.Text, _
                                                                       Data.dvJobRecords.Item(0)("JobName").ToString, _
                                                                       False, _
                                                                       Data.dvPartRecords.Item(intCount)("LabelInfo1").ToString, _
                                                                       Data.dvPartRecords.Item(intCount)("LabelInfo2").ToString, _
                                                                       Data.dvPartRecords.Item(intCount)("LabelInfo3").ToString, _
                                                                       Data.dvPartRecords.Item(intCount)("LabelInfo4").ToString _
                                                                       )
                Next
            End With
        End If


        If optS2Label1.Checked Or optS2Label2.Checked Or optS2Label3.Checked Or optS2Label4.Checked Or _
        optS3Label1.Checked Or optS3Label2.Checked Or optS3Label3.Checked Or optS3Label4.Checked Or _
        optS4Label1.Checked Or optS4Label2.Checked Or optS4Label3.Checked Or optS4Label4.Checked Or _
        optS5Label1.Checked Or optS5Label2.Checked Or optS5Label3.Checked Or optS5Label4.Checked Then
            'blank order
        Else
            'Ok order is set
        End If
        ' Keeps the normal path from falling through into the error message box.
        Exit Sub

' Any run-time error ends GenName here and shows the error text, and part rows already updated in the loop
' keep their new names.
ErrHandler:
        MessageBox.Show(Err.Description)
    End Sub

    ''' <summary>
    ''' Builds the name-order key from one of two sources. With bNewPart True it reads the stored
    ''' codes NameSpace1 to NameSpace5 from the first job row and pads the codes for slots 2 to 5 to
    ''' two digits. With False it reads the radio buttons, which give the same strings. Any run-time
    ''' error, such as a DBNull code that cannot become a String, goes to errhandler and returns
    ''' Nothing instead of raising.
    ''' </summary>
    Public Function GenNameKey(ByVal bNewPart As Boolean) As String
        'This function generates a string that indicates the name order

        Dim strS1 As String
        Dim strS2 As String
        Dim strS3 As String
        Dim strS4 As String
        Dim strS5 As String

        On Error GoTo errhandler
        If bNewPart Then
            ' Slot 1 is stored without padding, so its codes 1 and 2 stay one character long. That
            ' is why GenName can expect exactly nine characters.
            strS1 = Data.dvJobRecords.Item(0)("NameSpace1")
            ' Trim turns the stored code into text, so a stored 3 becomes "3", has length 1 and is
            ' padded to "03". A stored 12 stays "12". The result matches the two-digit strings the
            ' radio branch produces.
            If Trim(Data.dvJobRecords.Item(0)("NameSpace2")).Length = 1 Then
                strS2 = "0" & Data.dvJobRecords.Item(0)("NameSpace2")
            Else
                strS2 = Data.dvJobRecords.Item(0)("NameSpace2")
            End If
            If Trim(Data.dvJobRecords.Item(0)("NameSpace3")).Length = 1 Then
                strS3 = "0" & Data.dvJobRecords.Item(0)("NameSpace3")
            Else
                strS3 = Data.dvJobRecords.Item(0)("NameSpace3")
            End If

            If Trim(Data.dvJobRecords.Item(0)("NameSpace4")).Length = 1 Then
                strS4 = "0" & Data.dvJobRecords.Item(0)("NameSpace4")
            Else
                strS4 = Data.dvJobRecords.Item(0)("NameSpace4")
            End If

            If Trim(Data.dvJobRecords.Item(0)("NameSpace5")).Length = 1 Then
                strS5 = "0" & Data.dvJobRecords.Item(0)("NameSpace5")
            Else
                strS5 = Data.dvJobRecords.Item(0)("NameSpace5")
            End If

        Else
            ' If neither slot-1 button is checked, strS1 stays Nothing. Concatenation treats it as
            ' empty, which leaves an eight-character key.
            If optS1PartName.Checked Then strS1 = "1"
            If optS1PartNumber.Checked Then strS1 = "2"

            ' Codes for slots 2 to 5 run from 01 to 13 in the same order for every slot: 01 is
            ' PartName, 08 is None and 13 is Label4. They match the integers the CheckedChanged
            ' handlers store, so both branches of this function agree. If several lines matched,
            ' the last one would win; if none match, the slot stays Nothing.
            If optS2PartName.Checked Then strS2 = "01"
            If optS2PartNumber.Checked Then strS2 = "02"
            If optS2Material.Checked Then strS2 = "03"
            If optS2XDim.Checked Then strS2 = "04"
            If optS2YDim.Checked Then strS2 = "05"
            If optS2ZDim.Checked Then strS2 = "06"
            If optS2Quantity.Checked Then strS2 = "07"
            If optS2None.Checked Then strS2 = "08"
            If optS2JobName.Checked Then strS2 = "09"
            If optS2Label1.Checked Then strS2 = "10"
            If optS2Label2.Checked Then strS2 = "11"
            If optS2Label3.Checked Then strS2 = "12"
            If optS2Label4.Checked Then strS2 = "13"

            If optS3PartName.Checked Then strS3 = "01"
            If optS3PartNumber.Checked Then strS3 = "02"
            If optS3Material.Checked Then strS3 = "03"
            If optS3XDim.Checked Then strS3 = "04"
            If optS3YDim.Checked Then strS3 = "05"
            If optS3ZDim.Checked Then strS3 = "06"
            If optS3Quantity.Checked Then strS3 = "07"
            If optS3None.Checked Then strS3 = "08"
            If optS3JobName.Checked Then strS3 = "09"
            If optS3Label1.Checked Then strS3 = "10"
            If optS3Label2.Checked Then strS3 = "11"
            If optS3Label3.Checked Then strS3 = "12"
            If optS3Label4.Checked Then strS3 = "13"

            If optS4PartName.Checked Then strS4 = "01"
            If optS4PartNumber.Checked Then strS4 = "02"
            If optS4Material.Checked Then strS4 = "03"
            If optS4XDim.Checked Then strS4 = "04"
            If optS4YDim.Checked Then strS4 = "05"
            If optS4ZDim.Checked Then strS4 = "06"
            If optS4Quantity.Checked Then strS4 = "07"
            If optS4None.Checked Then strS4 = "08"
            If optS4JobName.Checked Then strS4 = "09"
            If optS4Label1.Checked Then strS4 = "10"
            If optS4Label2.Checked Then strS4 = "11"
            If optS4Label3.Checked Then strS4 = "12"
            If optS4Label4.Checked Then strS4 = "13"

            If optS5PartName.Checked Then strS5 = "01"
            If optS5PartNumber.Checked Then strS5 = "02"
            If optS5Material.Checked Then strS5 = "03"
            If optS5XDim.Checked Then strS5 = "04"
            If optS5YDim.Checked Then strS5 = "05"
            If optS5ZDim.Checked Then strS5 = "06"
            If optS5Quantity.Checked Then strS5 = "07"
            If optS5None.Checked Then strS5 = "08"
            If optS5JobName.Checked Then strS5 = "09"
            If optS5Label1.Checked Then strS5 = "10"
            If optS5Label2.Checked Then strS5 = "11"
            If optS5Label3.Checked Then strS5 = "12"
            If optS5Label4.Checked Then strS5 = "13"
        End If
        ' Concatenation treats a Nothing slot as empty, so a missing choice shortens the key
        ' rather than raising an error.
        GenNameKey = strS1 & strS2 & strS3 & strS4 & strS5
        Exit Function

' Returns Nothing, which GenName reads as a key of length 0.
errhandler:
        Exit Function
    End Function


    ''' <summary>
    ''' Each naming handler below runs both when its button is checked and when it is unchecked, and
    ''' it writes its own code either way. The NameSpace column ends with the code of whichever
    ''' handler runs last for the change. The stored codes are the integer forms of GenNameKey's
    ''' strings. PartName handlers also call SpacesInPartNameExist(False), but only when their
    ''' button is the one gaining the check.
    ''' </summary>
    Private Sub optS1PartName_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS1PartName.CheckedChanged
        'P-xxx-xxx-xxx-xxx
        Data.dvJobRecords.Item(0)("NameSpace1") = 1
        ' GenName rebuilds names from the buttons right after the column is written, so the sample
        ' and the part rows follow every change.
        GenName()
        If optS1PartName.Checked Then SpacesInPartNameExist(False)
    End Sub

    ''' <summary>
    ''' Slot 1 has only two choices, PartName (1) and PartNumber (2), and has no None.
    ''' </summary>
    Private Sub optS1PartNumber_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS1PartNumber.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace1") = 2
        GenName()
    End Sub

    ''' <summary>
    ''' Slot 2 uses the full set of codes 1 to 13. One click on a new option runs GenName twice,
    ''' once for the button losing the check and once for the button gaining it, and each run
    ''' renames every part row again.
    ''' </summary>
    Private Sub optS2PartName_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2PartName.CheckedChanged
        'xxx-P-xxx-xxx-xxx
        Data.dvJobRecords.Item(0)("NameSpace2") = 1
        GenName()
        ' The part-name space check runs only when slot 2 gains PartName.
        If optS2PartName.Checked Then SpacesInPartNameExist(False)
    End Sub

    Private Sub optS2PartNumber_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2PartNumber.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace2") = 2
        GenName()
    End Sub

    Private Sub optS2Material_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2Material.CheckedChanged
        ' 3 is Material here, paired with the "03" that GenNameKey gives optS2Material, so
        ' GenNameKey(True) rebuilds the same key from the stored value.
        Data.dvJobRecords.Item(0)("NameSpace2") = 3
        GenName()
    End Sub

    Private Sub optS2YDim_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2YDim.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace2") = 5
        GenName()
    End Sub

    Private Sub optS2XDim_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2XDim.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace2") = 4
        GenName()
    End Sub

    Private Sub optS2Quantity_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2Quantity.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace2") = 7
        GenName()
    End Sub

    Private Sub optS2JobName_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2JobName.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace2") = 9
        GenName()
    End Sub

    Private Sub optS2Label1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2Label1.CheckedChanged
        ' Label codes 10 to 13 are already two digits long, so GenNameKey(True) uses them without
        ' padding.
        Data.dvJobRecords.Item(0)("NameSpace2") = 10
        GenName()
    End Sub

    Private Sub optS2Label2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2Label2.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace2") = 11
        GenName()
    End Sub

    Private Sub optS2Label3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2Label3.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace2") = 12
        GenName()
    End Sub

    Private Sub optS2Label4_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2Label4.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace2") = 13
        GenName()
    End Sub

    ''' <summary>
    ''' 8 is the None code; GenNameKey maps optS2None to "08" to match.
    ''' </summary>
    Private Sub optS2None_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2None.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace2") = 8
        GenName()
    End Sub

    Private Sub optS2ZDim_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2ZDim.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace2") = 6
        GenName()
    End Sub

    ''' <summary>
    ''' Slot 3 handlers mirror slot 2, using the NameSpace3 column and the same codes.
    ''' </summary>
    Private Sub optS3None_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3None.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace3") = 8
        GenName()
    End Sub

    Private Sub optS3PartName_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3PartName.CheckedChanged
        'xxx-xxx-P-xxx-xxx
        Data.dvJobRecords.Item(0)("NameSpace3") = 1
        GenName()
        ' Runs only on the check, not on the uncheck, so moving PartName away from slot 3 does not
        ' run SpacesInPartNameExist.
        If optS3PartName.Checked Then SpacesInPartNameExist(False)
    End Sub

    Private Sub optS3Label3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3Label3.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace3") = 12
        GenName()
    End Sub

    Private Sub optS3Label2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3Label2.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace3") = 11
        GenName()
    End Sub

    Private Sub optS3Label1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3Label1.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace3") = 10
        GenName()
    End Sub

    Private Sub optS3JobName_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3JobName.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace3") = 9
        GenName()
    End Sub

    Private Sub optS3Quantity_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3Quantity.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace3") = 7
        GenName()
    End Sub

    Private Sub optS3ZDim_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3ZDim.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace3") = 6
        GenName()
    End Sub

    Private Sub optS3YDim_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3YDim.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace3") = 5
        GenName()
    End Sub

    Private Sub optS3XDim_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3XDim.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace3") = 4
        GenName()
    End Sub

    Private Sub optS3Material_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3Material.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace3") = 3
        GenName()
    End Sub

    Private Sub optS3PartNumber_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3PartNumber.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace3") = 2
        GenName()
    End Sub

    Private Sub optS3Label4_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3Label4.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace3") = 13
        GenName()
    End Sub

    ''' <summary>
    ''' Slot 4 handlers use NameSpace4 with the same codes 1 to 13.
    ''' </summary>
    Private Sub optS4PartNumber_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4PartNumber.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace4") = 2
        GenName()
    End Sub

    Private Sub optS4PartName_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4PartName.CheckedChanged
        'xxx-xxx-xxx-P-xxx
        Data.dvJobRecords.Item(0)("NameSpace4") = 1
        GenName()
        If optS4PartName.Checked Then SpacesInPartNameExist(False)
    End Sub

    Private Sub optS4XDim_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4XDim.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace4") = 4
        GenName()
    End Sub

    Private Sub optS4YDim_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4YDim.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace4") = 5
        GenName()
    End Sub

    Private Sub optS4ZDim_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4ZDim.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace4") = 6
        GenName()
    End Sub

    Private Sub optS4Quantity_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4Quantity.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace4") = 7
        GenName()
    End Sub

    Private Sub optS4JobName_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4JobName.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace4") = 9
        GenName()
    End Sub

    Private Sub optS4Label1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4Label1.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace4") = 10
        GenName()
    End Sub

    Private Sub optS4Label2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4Label2.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace4") = 11
        GenName()
    End Sub

    Private Sub optS4Label3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4Label3.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace4") = 12
        GenName()
    End Sub

    Private Sub optS4Label4_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4Label4.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace4") = 13
        GenName()
    End Sub

    Private Sub optS4None_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4None.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace4") = 8
        GenName()
    End Sub

    Private Sub optS4Material_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4Material.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace4") = 3
        GenName()
    End Sub

    ''' <summary>
    ''' Slot 5 handlers use NameSpace5; together with slots 1 to 4 they set the whole part-name key.
    ''' </summary>
    Private Sub optS5None_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS5None.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace5") = 8
        GenName()
    End Sub

    Private Sub optS5Label4_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS5Label4.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace5") = 13
        GenName()
    End Sub

    Private Sub optS5Label3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS5Label3.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace5") = 12
        GenName()
    End Sub

    Private Sub optS5PartName_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS5PartName.CheckedChanged
        'xxx-xxx-xxx-xxx-P
        Data.dvJobRecords.Item(0)("NameSpace5") = 1
        GenName()
        If optS5PartName.Checked Then SpacesInPartNameExist(False)
    End Sub

    Private Sub optS5Label1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS5Label1.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace5") = 10
        GenName()
    End Sub

    Private Sub optS5Quantity_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS5Quantity.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace5") = 7
        GenName()
    End Sub

    Private Sub optS5JobName_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS5JobName.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace5") = 9
        GenName()
    End Sub

    Private Sub optS5ZDim_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS5ZDim.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace5") = 6
        GenName()
    End Sub

    Private Sub optS5YDim_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS5YDim.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace5") = 5
        GenName()
    End Sub

    Private Sub optS5XDim_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS5XDim.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace5") = 4
        GenName()
    End Sub

    Private Sub optS5Material_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS5Material.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace5") = 3
        GenName()
    End Sub

    Private Sub optS5PartNumber_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS5PartNumber.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace5") = 2
        GenName()
    End Sub

    ''' <summary>
    ''' After this write, GenName reads the buttons again; GenName itself ignores the stored
    ''' NameSpace5 value.
    ''' </summary>
    Private Sub optS5Label2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS5Label2.CheckedChanged
        Data.dvJobRecords.Item(0)("NameSpace5") = 11
        GenName()
    End Sub

    ''' <summary>
    ''' Renders only the sample sheet name in txtSampleCNCName; unlike GenName, it updates no data
    ''' rows. The key from GenCNCKey must have five digits, one per slot, and it is passed as an
    ''' integer. For example, JobName, Material, Label1, None and None give "12466", which CInt
    ''' turns into 12466. A slot with no choice shortens the key and leaves the sample unchanged.
    ''' Run-time errors go to ErrHand and show a message.
    ''' </summary>
    Private Sub GenCNCName()
        On Error GoTo ErrHand
        ' Digits run from 1 to 6 and slot 1 never gives 0, so CInt keeps all five digits and the
        ' value lies between 11111 and 56666.
        If Len(GenCNCKey()) = 5 Then
            ' The sample combines the job row's JobName, LabelInfo1 and LabelInfo2 with MATERIAL
            ' and the fixed "Blue" value; GenCNCKey is called a second time to supply the order.
            Me.txtSampleCNCName.Text = Utilities.GenCNCSheetName(Data.dvJobRecords.Item(0)("JobName"), _
                                                                        MATERIAL, "Blue", _
                                                                        Data.dvJobRecords.Item(0)("LabelInfo1"), _
                                                                        Data.dvJobRecords.Item(0)("LabelInfo2"), _
                                                                        CInt(GenCNCKey()) _
                                                                        )
        End If
        ' Stops the normal path before it reaches the error message.
        Exit Sub

ErrHand:
        MessageBox.Show(Err.Description)

    End Sub

    ''' <summary>
    ''' Builds the CNC order key, one digit per slot, from the Out radio buttons. Slot 1 offers
    ''' codes 1 to 5 only, while slots 2 to 5 also have a None button. Slots start as empty strings,
    ''' so any slot without a checked button drops out and shortens the key. On error a message is
    ''' shown and the function returns Nothing.
    ''' </summary>
    Public Function GenCNCKey() As String
        Dim strS1 As String = ""
        Dim strS2 As String = ""
        Dim strS3 As String = ""
        Dim strS4 As String = ""
        Dim strS5 As String = ""
        On Error GoTo ErrHand
        '1 = Job#
        '2 = Material#
        '3 = First Material
        '4 = Label1
        '5 = Label2
        '6 = None
        If optS1JobNameOut.Checked Then strS1 = "1"
        ' The lines run in order, so if several slot-1 buttons were checked, the last matching
        ' line would set the digit.
        If optS1MaterialOut.Checked Then strS1 = "2"
        If optS1FirstMaterialAttributeOut.Checked Then strS1 = "3"
        If optS1Label1Out.Checked Then strS1 = "4"
        If optS1Label2Out.Checked Then strS1 = "5"


        ' Slot 2 is the first slot that can hold code 6.
        If optS2JobNameOut.Checked Then strS2 = "1"
        If optS2MaterialOut.Checked Then strS2 = "2"
        If optS2FirstMaterialAttributeOut.Checked Then strS2 = "3"
        If optS2Label1Out.Checked Then strS2 = "4"
        If optS2Label2Out.Checked Then strS2 = "5"
        If optS2NoneOut.Checked Then strS2 = "6"

        If optS3JobNameOut.Checked Then strS3 = "1"
        If optS3MaterialOut.Checked Then strS3 = "2"
        If optS3FirstMaterialAttributeOut.Checked Then strS3 = "3"
        If optS3Label1Out.Checked Then strS3 = "4"
        If optS3Label2Out.Checked Then strS3 = "5"
        If optS3NoneOut.Checked Then strS3 = "6"

        If optS4JobNameOut.Checked Then strS4 = "1"
        If optS4MaterialOut.Checked Then strS4 = "2"
        If optS4FirstMaterialAttributeOut.Checked Then strS4 = "3"
        If optS4Label1Out.Checked Then strS4 = "4"
        If optS4Label2Out.Checked Then strS4 = "5"
        If optS4NoneOut.Checked Then strS4 = "6"

        If optS5JobNameOut.Checked Then strS5 = "1"
        If optS5MaterialOut.Checked Then strS5 = "2"
        If optS5FirstMaterialAttributeOut.Checked Then strS5 = "3"
        If optS5Label1Out.Checked Then strS5 = "4"
        If optS5Label2Out.Checked Then strS5 = "5"
        If optS5NoneOut.Checked Then strS5 = "6"

        ' Example: Material, Label2, FirstMaterial, None and JobName give "25361".
        GenCNCKey = strS1 & strS2 & strS3 & strS4 & strS5
        Exit Function

ErrHand:
        ' Returns Nothing after the message; GenCNCName then reads a length of 0 and leaves the
        ' sample unchanged.
        MessageBox.Show(Err.Description)
    End Function

    ''' <summary>
    ''' CNC handlers write into CNCNameSpace1 to CNCNameSpace5 the same digit that GenCNCKey gives
    ''' their button, then refresh the sample. Like the naming handlers, they run on both check and
    ''' uncheck, so each column keeps the code of the handler that runs last.
    ''' </summary>
    Private Sub optS1FirstMaterialAttributeOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS1FirstMaterialAttributeOut.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace1") = 3
        GenCNCName()
    End Sub

    Private Sub optS1JobNameOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS1JobNameOut.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace1") = 1
        GenCNCName()
    End Sub

    Private Sub optS1Label1Out_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS1Label1Out.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace1") = 4
        GenCNCName()
    End Sub

    Private Sub optS1Label2Out_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS1Label2Out.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace1") = 5
        GenCNCName()
    End Sub

    ''' <summary>
    ''' 2 matches the digit GenCNCKey gives optS1MaterialOut.
    ''' </summary>
    Private Sub optS1MaterialOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS1MaterialOut.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace1") = 2
        GenCNCName()
    End Sub

    ''' <summary>
    ''' Slot 2 handlers use CNCNameSpace2 and, unlike slot 1, include None as 6.
    ''' </summary>
    Private Sub optS2FirstMaterialAttributeOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2FirstMaterialAttributeOut.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace2") = 3
        GenCNCName()
    End Sub

    Private Sub optS2JobNameOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2JobNameOut.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace2") = 1
        GenCNCName()
    End Sub

    Private Sub optS2Label1Out_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2Label1Out.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace2") = 4
        GenCNCName()
    End Sub

    Private Sub optS2Label2Out_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2Label2Out.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace2") = 5
        GenCNCName()
    End Sub

    Private Sub optS2MaterialOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2MaterialOut.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace2") = 2
        GenCNCName()
    End Sub

    ''' <summary>
    ''' 6 is the code that slot 1 can never hold.
    ''' </summary>
    Private Sub optS2NoneOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS2NoneOut.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace2") = 6
        GenCNCName()
    End Sub

    Private Sub optS3FirstMaterialAttributeOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3FirstMaterialAttributeOut.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace3") = 3
        GenCNCName()
    End Sub

    Private Sub optS3JobNameOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3JobNameOut.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace3") = 1
        GenCNCName()
    End Sub

    Private Sub optS3Label1Out_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3Label1Out.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace3") = 4
        GenCNCName()
    End Sub

    Private Sub optS3Label2Out_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3Label2Out.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace3") = 5
        GenCNCName()
    End Sub

    Private Sub optS3MaterialOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3MaterialOut.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace3") = 2
        GenCNCName()
    End Sub

    Private Sub optS3NoneOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS3NoneOut.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace3") = 6
        GenCNCName()
    End Sub

    ''' <summary>
    ''' Slot 4 handlers write CNCNameSpace4 with the same codes 1 to 6.
    ''' </summary>
    Private Sub optS4FirstMaterialAttributeOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4FirstMaterialAttributeOut.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace4") = 3
        GenCNCName()
    End Sub

    Private Sub optS4JobNameOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4JobNameOut.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace4") = 1
        GenCNCName()
    End Sub

    Private Sub optS4Label1Out_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4Label1Out.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace4") = 4
        GenCNCName()
    End Sub

    Private Sub optS4Label2Out_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4Label2Out.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace4") = 5
        GenCNCName()
    End Sub

    Private Sub optS4MaterialOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4MaterialOut.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace4") = 2
        GenCNCName()
    End Sub

    Private Sub optS4NoneOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS4NoneOut.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace4") = 6
        GenCNCName()
    End Sub

    ''' <summary>
    ''' Slot 5 handlers write CNCNameSpace5; this slot's digit is the last digit of the key.
    ''' </summary>
    Private Sub optS5FirstMaterialAttributeOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS5FirstMaterialAttributeOut.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace5") = 3
        GenCNCName()
    End Sub

    ''' <summary>
    ''' JobName has code 1 in every CNC slot.
    ''' </summary>
    Private Sub optS5JobNameOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optS5JobNameOut.CheckedChanged
        Data.dvJobRecords.Item(0)("CNCNameSpace5") = 1
        GenCNCName()
    End Sub

#End Region


End Class
