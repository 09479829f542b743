' Lets the user choose, for each of four labels, which of nine job fields appear on it, and saves
' those choices to the current user's registry. Each label's choice is held as a string of
' single-digit field codes in sLabel1 to sLabel4, in the order the boxes were checked. Checking a
' box appends its digit through the ConcatLabel function for that label. Unchecking a box strips
' the digit through CheckLabelString. Both paths then redraw the matching txtLabel box, one line
' per digit, through UpdateTextBox. The save button writes the four strings under one registry key
' and closes the form, while cancel only closes it.
Imports Microsoft.Win32

Public Class frmConfigLabels
    ''' <summary>
    ''' Each string holds digits 1 to 9, one per chosen field, in the order chosen. They start as
    ''' Nothing, which Len treats as length 0 and the save button writes as an empty string. Because
    ''' they are Public, code outside the form can read or set them.
    ''' </summary>
    Public sLabel1, sLabel2, sLabel3, sLabel4 As String

    ''' <summary>
    ''' Appends a field digit to label one and redraws txtLabel1. It returns False and changes
    ''' nothing when the digit is already present, so no digit appears twice. For example, with
    ''' sLabel1 = "31" and psString = "2", InStr finds no match, the string becomes "312", and the
    ''' box lists Quantity, Folder Name and DXF File Name in that order.
    ''' </summary>
    Private Function ConcatLabel1(ByVal psString As String) As Boolean
        ConcatLabel1 = True

        ' An empty or Nothing string can take any digit, so the digit is appended without the
        ' duplicate search.
        If Len(sLabel1) = 0 Then
            sLabel1 = sLabel1 & psString
            Call BuildRichEdit(0)
        Else
            ' InStr with vbBinaryCompare returns 0 when the digit is absent. Since each code is a
            ' single character, a substring search is enough to detect a duplicate.
            If InStr(1, sLabel1, psString, vbBinaryCompare) = 0 Then
                sLabel1 = sLabel1 & psString
                Call BuildRichEdit(0)
            Else
                'they are trying to add the same string more than once
                ConcatLabel1 = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Same rule as ConcatLabel1, but for sLabel2 and txtLabel2 (index 1). The checkbox handlers
    ''' shown use Call and discard the Boolean result.
    ''' </summary>
    Private Function ConcatLabel2(ByVal psString As String) As Boolean
        ConcatLabel2 = True

        If Len(sLabel2) = 0 Then
            sLabel2 = sLabel2 & psString
            Call BuildRichEdit(1)
        Else
            If InStr(1, sLabel2, psString, vbBinaryCompare) = 0 Then
                sLabel2 = sLabel2 & psString
                Call BuildRichEdit(1)
            Else
                'they are trying to add the same string more than once
                ConcatLabel2 = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Same rule for sLabel3 and txtLabel3, index 2.
    ''' </summary>
    Private Function ConcatLabel3(ByVal psString As String) As Boolean
        ConcatLabel3 = True

        If Len(sLabel3) = 0 Then
            sLabel3 = sLabel3 & psString
            Call BuildRichEdit(2)
        Else
            If InStr(1, sLabel3, psString, vbBinaryCompare) = 0 Then
                sLabel3 = sLabel3 & psString
                Call BuildRichEdit(2)
            Else
                'they are trying to add the same string more than once
                ConcatLabel3 = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Same rule for sLabel4 and txtLabel4, index 3.
    ''' </summary>
    Private Function ConcatLabel4(ByVal psString As String) As Boolean
        ConcatLabel4 = True

        If Len(sLabel4) = 0 Then
            sLabel4 = sLabel4 & psString
            Call BuildRichEdit(3)
        Else
            If InStr(1, sLabel4, psString, vbBinaryCompare) = 0 Then
                sLabel4 = sLabel4 & psString
                Call BuildRichEdit(3)
            Else
                'they are trying to add the same string more than once
                ConcatLabel4 = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Rebuilds one text box from scratch from its label string. nIndex 0 to 3 picks the string and
    ''' box pair, the box is cleared, and each character is passed in order to UpdateTextBox, which
    ''' adds one line per digit. An index outside 0 to 3 matches no case and changes nothing.
    ''' </summary>
    Private Sub BuildRichEdit(ByVal nIndex As Integer)
        Dim sTemp As String
        Dim nCount, nCtr As Integer

        Select Case nIndex
            Case 0
                ' Clearing first matters because UpdateTextBox only appends. Without it, every
                ' redraw would repeat all the earlier lines.
                txtLabel1.Text = ""
                ' Mid$ is 1-based, so the loop runs from 1 to the length. An empty or Nothing
                ' string gives nCount 0 and leaves the box blank.
                nCount = Len(sLabel1)
                For nCtr = 1 To nCount
                    sTemp = Mid$(sLabel1, nCtr, 1)
                    Call UpdateTextBox(nIndex, sTemp)
                Next
            Case 1
                txtLabel2.Text = ""
                nCount = Len(sLabel2)
                For nCtr = 1 To nCount
                    sTemp = Mid$(sLabel2, nCtr, 1)
                    Call UpdateTextBox(nIndex, sTemp)
                Next
            Case 2
                txtLabel3.Text = ""
                nCount = Len(sLabel3)
                For nCtr = 1 To nCount
                    sTemp = Mid$(sLabel3, nCtr, 1)
                    Call UpdateTextBox(nIndex, sTemp)
                Next
            Case 3
                txtLabel4.Text = ""
                nCount = Len(sLabel4)
                For nCtr = 1 To nCount
                    sTemp = Mid$(sLabel4, nCtr, 1)
                    Call UpdateTextBox(nIndex, sTemp)
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Appends the display name for one field digit to the chosen box, followed by vbCrLf, so the
    ''' box ends with a line break after its last entry. sField is a string but is compared against
    ''' numeric cases, so the character "3" matches Case 3 and adds "Quantity". A digit outside 1 to
    ''' 9, or an nIndex outside 0 to 3, adds nothing.
    ''' </summary>
    Private Sub UpdateTextBox(ByVal nIndex As Integer, ByVal sField As String)
        Select Case nIndex
            ' The same nine names, in the same order, repeat for each of the four boxes. Renaming
            ' a field or adding a code means changing all four blocks and the matching checkbox
            ' handlers.
            Case 0
                Select Case sField
                    Case 1
                        txtLabel1.Text = txtLabel1.Text & "Folder Name" & vbCrLf
                    Case 2
                        txtLabel1.Text = txtLabel1.Text & "DXF File Name" & vbCrLf
                    Case 3
                        txtLabel1.Text = txtLabel1.Text & "Quantity" & vbCrLf
                    Case 4
                        txtLabel1.Text = txtLabel1.Text & "Material Code" & vbCrLf
                    Case 5
                        txtLabel1.Text = txtLabel1.Text & "Customer Name" & vbCrLf
                    Case 6
                        txtLabel1.Text = txtLabel1.Text & "Actual Order Quantity" & vbCrLf
                    Case 7
                        txtLabel1.Text = txtLabel1.Text & "Expected Ship Date" & vbCrLf
                    Case 8
                        txtLabel1.Text = txtLabel1.Text & "P.O. Number" & vbCrLf
                    Case 9
                        txtLabel1.Text = txtLabel1.Text & "Quantity In Stock" & vbCrLf
                End Select
            Case 1
                Select Case sField
                    Case 1
                        txtLabel2.Text = txtLabel2.Text & "Folder Name" & vbCrLf
                    Case 2
                        txtLabel2.Text = txtLabel2.Text & "DXF File Name" & vbCrLf
                    Case 3
                        txtLabel2.Text = txtLabel2.Text & "Quantity" & vbCrLf
                    Case 4
                        txtLabel2.Text = txtLabel2.Text & "Material Code" & vbCrLf
                    Case 5
                        txtLabel2.Text = txtLabel2.Text & "Customer Name" & vbCrLf
                    Case 6
                        txtLabel2.Text = txtLabel2.Text & "Actual Order Quantity" & vbCrLf
                    Case 7
                        txtLabel2.Text = txtLabel2.Text & "Expected Ship Date" & vbCrLf
                    Case 8
                        txtLabel2.Text = txtLabel2.Text & "P.O. Number" & vbCrLf
                    Case 9
                        txtLabel2.Text = txtLabel2.Text & "Quantity In Stock" & vbCrLf
                End Select
            Case 2
                Select Case sField
                    Case 1
                        txtLabel3.Text = txtLabel3.Text & "Folder Name" & vbCrLf
                    Case 2
                        txtLabel3.Text = txtLabel3.Text & "DXF File Name" & vbCrLf
                    Case 3
                        txtLabel3.Text = txtLabel3.Text & "Quantity" & vbCrLf
                    Case 4
                        txtLabel3.Text = txtLabel3.Text & "Material Code" & vbCrLf
                    Case 5
                        txtLabel3.Text = txtLabel3.Text & "Customer Name" & vbCrLf
                    Case 6
                        txtLabel3.Text = txtLabel3.Text & "Actual Order Quantity" & vbCrLf
                    Case 7
                        txtLabel3.Text = txtLabel3.Text & "Expected Ship Date" & vbCrLf
                    Case 8
                        txtLabel3.Text = txtLabel3.Text & "P.O. Number" & vbCrLf
                    Case 9
                        txtLabel3.Text = txtLabel3.Text & "Quantity In Stock" & vbCrLf
                End Select
            Case 3
                Select Case sField
                    Case 1
                        txtLabel4.Text = txtLabel4.Text & "Folder Name" & vbCrLf
                    Case 2
                        txtLabel4.Text = txtLabel4.Text & "DXF File Name" & vbCrLf
                    Case 3
                        txtLabel4.Text = txtLabel4.Text & "Quantity" & vbCrLf
                    Case 4
                        txtLabel4.Text = txtLabel4.Text & "Material Code" & vbCrLf
                    Case 5
                        txtLabel4.Text = txtLabel4.Text & "Customer Name" & vbCrLf
                    Case 6
                        txtLabel4.Text = txtLabel4.Text & "Actual Order Quantity" & vbCrLf
                    Case 7
                        txtLabel4.Text = txtLabel4.Text & "Expected Ship Date" & vbCrLf
                    Case 8
                        txtLabel4.Text = txtLabel4.Text & "P.O. Number" & vbCrLf
                    Case 9
                        txtLabel4.Text = txtLabel4.Text & "Quantity In Stock" & vbCrLf
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Removes every occurrence of one field digit from a label string and redraws the box in the
    ''' same pass, doing the work of BuildRichEdit itself. The remaining digits keep their order.
    ''' For example, with sLabel1 = "312" and psField = "3", "1" and "2" are kept, so sLabel1
    ''' becomes "12" and txtLabel1 shows Folder Name then DXF File Name.
    ''' </summary>
    Private Sub CheckLabelString(ByVal nIndex As Integer, ByVal psField As String)
        Dim sTemp, sValue As String
        Dim nCount, nCtr As Integer

        Select Case nIndex
            Case 0
                ' The box is cleared before the loop because each kept digit is appended to it as
                ' soon as it is found.
                txtLabel1.Text = ""
                nCount = Len(sLabel1)
                For nCtr = 1 To nCount
                    ' Each pass takes one character, which is one field code.
                    sValue = Mid$(sLabel1, nCtr, 1)

                    ' If the digit is not present, every character is kept and only the redraw has
                    ' any effect.
                    If sValue <> psField Then
                        'add it to the list
                        Call UpdateTextBox(nIndex, sValue)
                        ' sTemp starts as Nothing. When every digit is removed it stays Nothing
                        ' and is stored back as the label value, which the save handler turns into
                        ' an empty string.
                        sTemp = sTemp & sValue
                    End If
                Next

                'set the label 1 value to the remaining numbers
                sLabel1 = sTemp
            Case 1
                txtLabel2.Text = ""
                nCount = Len(sLabel2)
                For nCtr = 1 To nCount
                    sValue = Mid$(sLabel2, nCtr, 1)

                    If sValue <> psField Then
                        'add it to the list
                        Call UpdateTextBox(nIndex, sValue)
                        sTemp = sTemp & sValue
                    End If
                Next

                'set the label 2 value to the remaining numbers
                sLabel2 = sTemp
            Case 2
                txtLabel3.Text = ""
                nCount = Len(sLabel3)
                For nCtr = 1 To nCount
                    sValue = Mid$(sLabel3, nCtr, 1)

                    If sValue <> psField Then
                        'add it to the list
                        Call UpdateTextBox(nIndex, sValue)
                        sTemp = sTemp & sValue
                    End If
                Next

                'set the label 3 value to the remaining numbers
                sLabel3 = sTemp
            Case 3
                txtLabel4.Text = ""
                nCount = Len(sLabel4)
                For nCtr = 1 To nCount
                    sValue = Mid$(sLabel4, nCtr, 1)

                    If sValue <> psField Then
                        'add it to the list
                        Call UpdateTextBox(nIndex, sValue)
                        sTemp = sTemp & sValue
                    End If
                Next

                'set the label 4 value to the remaining numbers
                sLabel4 = sTemp
        End Select
    End Sub

    ''' <summary>
    ''' Writes the four label strings as string values under one key in the current user's hive,
    ''' which Registry.SetValue creates if it does not exist, then closes the form. If() replaces
    ''' Nothing with an empty string because SetValue rejects a null value.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1LabelOne", If(sLabel1, ""))
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1LabelTwo", If(sLabel2, ""))
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1LabelThree", If(sLabel3, ""))
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "RenlaRel1LabelFour", If(sLabel4, ""))
        Close()
    End Sub

    ''' <summary>
    ''' Closes without writing to the registry, so the stored values stay as they were. The
    ''' in-memory strings are not reset.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Each checkbox handler maps one field to its digit: 1 Folder Name, 2 DXF File Name, 3
    ''' Quantity, 4 Material Code, 5 Customer Name, 6 Actual Order Quantity, 7 Expected Ship Date, 8
    ''' P.O. Number, 9 Quantity In Stock. The numeric suffix of the checkbox picks the label, and
    ''' the index passed to CheckLabelString is that suffix minus one.
    ''' </summary>
    Private Sub chkFolderName1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFolderName1.CheckedChanged
        ' A checked box appends the digit and an unchecked box strips it. CheckedChanged also
        ' fires when code sets Checked to a new value, so changing the boxes from code edits the
        ' label strings in the same way.
        If chkFolderName1.Checked = True Then Call ConcatLabel1("1") Else Call CheckLabelString(0, "1")
    End Sub

    Private Sub chkDxfFileName1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDxfFileName1.CheckedChanged
        If chkDxfFileName1.Checked = True Then Call ConcatLabel1("2") Else Call CheckLabelString(0, "2")
    End Sub

    Private Sub chkQty1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkQty1.CheckedChanged
        If chkQty1.Checked = True Then Call ConcatLabel1("3") Else Call CheckLabelString(0, "3")
    End Sub

    Private Sub chkMatCode1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMatCode1.CheckedChanged
        If chkMatCode1.Checked = True Then Call ConcatLabel1("4") Else Call CheckLabelString(0, "4")
    End Sub

    Private Sub chkCustName1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCustName1.CheckedChanged
        If chkCustName1.Checked = True Then Call ConcatLabel1("5") Else Call CheckLabelString(0, "5")
    End Sub

    Private Sub chkActualOrderQty1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkActualOrderQty1.CheckedChanged
        If chkActualOrderQty1.Checked = True Then Call ConcatLabel1("6") Else Call CheckLabelString(0, "6")
    End Sub

    Private Sub chkExpShipDate1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkExpShipDate1.CheckedChanged
        If chkExpShipDate1.Checked = True Then Call ConcatLabel1("7") Else Call CheckLabelString(0, "7")
    End Sub

    Private Sub chkPONum1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPONum1.CheckedChanged
        If chkPONum1.Checked = True Then Call ConcatLabel1("8") Else Call CheckLabelString(0, "8")
    End Sub

    Private Sub chkQtyInStock1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkQtyInStock1.CheckedChanged
        If chkQtyInStock1.Checked = True Then Call ConcatLabel1("9") Else Call CheckLabelString(0, "9")
    End Sub

    ''' <summary>
    ''' The label two handlers call ConcatLabel2, and CheckLabelString with index 1, using the same
    ''' digit for each field as label one.
    ''' </summary>
    Private Sub chkFolderName2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFolderName2.CheckedChanged
        If chkFolderName2.Checked = True Then Call ConcatLabel2("1") Else Call CheckLabelString(1, "1")
    End Sub

    Private Sub chkDxfFileName2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDxfFileName2.CheckedChanged
        If chkDxfFileName2.Checked = True Then Call ConcatLabel2("2") Else Call CheckLabelString(1, "2")
    End Sub

    Private Sub chkQty2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkQty2.CheckedChanged
        If chkQty2.Checked = True Then Call ConcatLabel2("3") Else Call CheckLabelString(1, "3")
    End Sub

    Private Sub chkMatCode2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMatCode2.CheckedChanged
        If chkMatCode2.Checked = True Then Call ConcatLabel2("4") Else Call CheckLabelString(1, "4")
    End Sub

    Private Sub chkCustName2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCustName2.CheckedChanged
        If chkCustName2.Checked = True Then Call ConcatLabel2("5") Else Call CheckLabelString(1, "5")
    End Sub

    Private Sub chkActualOrderQty2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkActualOrderQty2.CheckedChanged
        If chkActualOrderQty2.Checked = True Then Call ConcatLabel2("6") Else Call CheckLabelString(1, "6")
    End Sub

    Private Sub chkExpShipDate2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkExpShipDate2.CheckedChanged
        If chkExpShipDate2.Checked = True Then Call ConcatLabel2("7") Else Call CheckLabelString(1, "7")
    End Sub

    Private Sub chkPONum2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPONum2.CheckedChanged
        If chkPONum2.Checked = True Then Call ConcatLabel2("8") Else Call CheckLabelString(1, "8")
    End Sub

    Private Sub chkQtyInStock2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkQtyInStock2.CheckedChanged
        If chkQtyInStock2.Checked = True Then Call ConcatLabel2("9") Else Call CheckLabelString(1, "9")
    End Sub

    ''' <summary>
    ''' The label three handlers call ConcatLabel3, and CheckLabelString with index 2.
    ''' </summary>
    Private Sub chkFolderName3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFolderName3.CheckedChanged
        If chkFolderName3.Checked = True Then Call ConcatLabel3("1") Else Call CheckLabelString(2, "1")
    End Sub

    Private Sub chkDxfFileName3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDxfFileName3.CheckedChanged
        If chkDxfFileName3.Checked = True Then Call ConcatLabel3("2") Else Call CheckLabelString(2, "2")
    End Sub

    Private Sub chkQty3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkQty3.CheckedChanged
        If chkQty3.Checked = True Then Call ConcatLabel3("3") Else Call CheckLabelString(2, "3")
    End Sub

    Private Sub chkMatCode3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMatCode3.CheckedChanged
        If chkMatCode3.Checked = True Then Call ConcatLabel3("4") Else Call CheckLabelString(2, "4")
    End Sub

    Private Sub chkCustName3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCustName3.CheckedChanged
        If chkCustName3.Checked = True Then Call ConcatLabel3("5") Else Call CheckLabelString(2, "5")
    End Sub

    Private Sub chkActualOrderQty3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkActualOrderQty3.CheckedChanged
        If chkActualOrderQty3.Checked = True Then Call ConcatLabel3("6") Else Call CheckLabelString(2, "6")
    End Sub

    Private Sub chkExpShipDate3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkExpShipDate3.CheckedChanged
        If chkExpShipDate3.Checked = True Then Call ConcatLabel3("7") Else Call CheckLabelString(2, "7")
    End Sub

    Private Sub chkPONum3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPONum3.CheckedChanged
        If chkPONum3.Checked = True Then Call ConcatLabel3("8") Else Call CheckLabelString(2, "8")
    End Sub

    Private Sub chkQtyInStock3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkQtyInStock3.CheckedChanged
        If chkQtyInStock3.Checked = True Then Call ConcatLabel3("9") Else Call CheckLabelString(2, "9")
    End Sub

    ''' <summary>
    ''' The label four handlers call ConcatLabel4, and CheckLabelString with index 3.
    ''' </summary>
    Private Sub chkFolderName4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFolderName4.CheckedChanged
        If chkFolderName4.Checked = True Then Call ConcatLabel4("1") Else Call CheckLabelString(3, "1")
    End Sub

    Private Sub chkDxfFileName4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDxfFileName4.CheckedChanged
        If chkDxfFileName4.Checked = True Then Call ConcatLabel4("2") Else Call CheckLabelString(3, "2")
    End Sub

    Private Sub chkQty4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkQty4.CheckedChanged
        If chkQty4.Checked = True Then Call ConcatLabel4("3") Else Call CheckLabelString(3, "3")
    End Sub

    Private Sub chkMatCode4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMatCode4.CheckedChanged
        If chkMatCode4.Checked = True Then Call ConcatLabel4("4") Else Call CheckLabelString(3, "4")
    End Sub

    Private Sub chkCustName4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCustName4.CheckedChanged
        If chkCustName4.Checked = True Then Call ConcatLabel4("5") Else Call CheckLabelString(3, "5")
    End Sub

    Private Sub chkActualOrderQty4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkActualOrderQty4.CheckedChanged
        If chkActualOrderQty4.Checked = True Then Call ConcatLabel4("6") Else Call CheckLabelString(3, "6")
    End Sub

    Private Sub chkExpShipDate4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkExpShipDate4.CheckedChanged
        If chkExpShipDate4.Checked = True Then Call ConcatLabel4("7") Else Call CheckLabelString(3, "7")
    End Sub

    Private Sub chkPONum4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPONum4.CheckedChanged
        If chkPONum4.Checked = True Then Call ConcatLabel4("8") Else Call CheckLabelString(3, "8")
    End Sub

    ''' <summary>
    ''' Quantity In Stock uses digit 9, the highest code UpdateTextBox has a name for.
    ''' </summary>
    Private Sub chkQtyInStock4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkQtyInStock4.CheckedChanged
        If chkQtyInStock4.Checked = True Then Call ConcatLabel4("9") Else Call CheckLabelString(3, "9")
    End Sub

    ''' <summary>
    ''' Nothing runs at load, so the four strings keep whatever values they held when the form is
    ''' shown, and nothing here reads the registry values back.
    ''' </summary>
    Private Sub frmConfigLabels_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
