' Applies a saved import-wizard format to the wizard's grids. ApplyFormat finds a stored format by
' name, hands its spec string to FormatGrid and then sets the material option buttons from the
' same record. FormatGrid reads the spec from left to right. Its first token sets the header-row
' count in txtHeaderRows, and each later token names a column's data type. It writes each type
' name into row 0 of gd2 and into the matching gdData header caption. It then passes each name to
' ProcessColumnFormat. The grid, dataset and header control shared here belong to the same form.
Imports rcIWDataCollection.modReadWriteImport
Imports rcIWDataCollection.modGlobals
Imports rcIWDataCollection.modInterface
Imports rcIWCommaDel.modConstants

Partial Public Class x_frmNewImpWiz
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The spec is expected as "headerRows,type1,type2,...,typeN:". For example, "2,Part Name,Qty,X
    ''' Dim:" sets two header rows and labels columns 0, 1 and 2 as Part Name, Qty and X Dim. The
    ''' token before the colon is handled by the colon branch, not the comma branch.
    ''' </summary>
    Private Sub FormatGrid(ByVal psFormat As String)

        ' Stays False until the first comma is reached, so only the first token is read as the
        ' header-row count.
        Dim b2PosWarned As Boolean
        ' Collects the characters of the current token until a comma or colon ends it.
        Dim strW As String = ""
        ' A 1-based position within the remaining text of psFormat, which is cut down after each
        ' comma.
        Dim nW As Int16
        Dim bDone As Boolean
        Dim nTemp As Int16
        ' The zero-based grid column that the next type name is written to.
        Dim nColString As Int16

        Dim numCommas As Integer = 0

        ' Counting separators gives the token count minus one. For "2,Part Name,Qty,X Dim:" that
        ' is 4 pieces, so the count is 3, which equals the number of typed columns because the
        ' header-count token takes one piece.
        numCommas = Split(psFormat, ",").Length - 1

        ' The dataset is widened only when the spec names more columns than gdData currently
        ' shows. Otherwise the cells written below would not exist.
        If numCommas > gdData.DisplayLayout.Bands(0).Columns.Count Then
            While dsImport.Columns.Count <> numCommas
                dsImport.Columns.Add()
            End While
            ' Newly added dataset columns are unhidden in gd2 so the type names written into its
            ' first row are visible.
            For i = 0 To dsImport.Columns.Count - 1
                gd2.DisplayLayout.Bands(0).Columns(i).Hidden = False
            Next

        End If

        nW = 1
        bDone = False
        nTemp = 1
        nColString = 0
        ' The only exit is the colon case, which sets bDone, so the spec must end its last column
        ' name with a colon.
        Do While bDone = False
            Select Case Mid(psFormat, nW, 1)
                Case ","
                    If b2PosWarned = False Then
                        b2PosWarned = True
                        ' CInt raises an exception if the first token is not numeric. The
                        ' header-row control is written only when the value actually differs.
                        If CInt(strW) <> txtHeaderRows.Value Then
                            txtHeaderRows.Value = CInt(strW)
                        End If
                    Else
                        ' Every column token after the header count is written without checking it
                        ' against the known type names, unlike the colon branch.
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                        ' ProcessColumnFormat takes a 1-based column number, so the zero-based
                        ' index is passed plus one.
                        Call ProcessColumnFormat(nColString + 1, strW)
                        nColString = nColString + 1
                    End If
                    strW = ""
                    nTemp = nW + 1
                    ' Dropping the consumed token and its comma makes the next token start at
                    ' position 1. For "2,Qty:" this leaves "Qty:".
                    psFormat = Mid(psFormat, nTemp)
                    ' Set to 0 rather than 1 because the shared increment at the bottom of the
                    ' loop brings it to 1 for the next pass.
                    nW = 0
                Case ":"
                    ' The colon ends the final token. Each recognised type name is written to both
                    ' grids. "MaterialFormat" is matched but changes neither grid.
                    If strW = "Ignore" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "MaterialFormat" Then


                    ElseIf strW = "Part Name" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Part Material" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Qty" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "X Dim" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Y Dim" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Z Dim" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Ignore Panel" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Backside" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Description" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Label Info 1" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Label Info 2" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Label Info 3" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Label Info 4" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Rotate Part" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Knowledge Drawing" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "DOIT File" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Post Processor" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Print Nest" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Print Single Parts" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Job Name" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Variable" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Label Info 5" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Label Info 6" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Label Info 7" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Label Info 8" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Filler Qty" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Rotate Angle" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Start Point Longest Side" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Nest Rotation" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Mirror" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Mirror Type" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Veneer Match Name" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Veneer Match Location Point" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Veneer Match Rotation" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Packing Direction" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Nesting Start" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "Sheet Origin" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    ElseIf strW = "NC Code Extension" Then
                        gd2.Rows(0).Cells(nColString).Value = strW
                        gdData.Rows.Band.Columns(nColString).Header.Caption = strW
                    Else
                        ' For a name that is not recognised, only gd2 shows the "Select Data Type"
                        ' placeholder, and the gdData caption keeps whatever text it already had.
                        gd2.Rows(0).Cells(nColString).Value = "Select Data Type"
                    End If

                    'process column formats

                    Call ProcessColumnFormat(nColString + 1, strW)
                    nColString = nColString + 1

                    nColString = nColString + 1
                    bDone = True
                Case Else
                    ' Any other character extends the current token. Spaces are kept, because
                    ' names such as "X Dim" contain them.
                    strW = strW & Mid(psFormat, nW, 1)
            End Select
            nW = nW + 1
        Loop

    End Sub

    ''' <summary>
    ''' Called by FormatGrid once for each column token, with the 1-based column number and the
    ''' token text. A name that matches no case falls through the Select with no effect.
    ''' </summary>
    Private Sub ProcessColumnFormat(ByVal nCombo As Int16, ByVal sValue As String)

        Select Case sValue
            Case "Ignore"

            Case "Part Name"

            Case "Part Material"

            Case "Qty"

            Case "X Dim"

            Case "Y Dim"

            Case "Z Dim"

            Case "Ignore Panel"

            Case "Backside"

            Case "Description"

            Case "Label Info 1"

            Case "Label Info 2"

            Case "Label Info 3"

            Case "Label Info 4"

            Case "Rotate Part"

            Case "Knowledge Drawing"

            Case "DOIT File"

            Case "Post Processor"

            Case "Print Nests"

            Case "Print Single Parts"

            Case "Job Name"

            Case "Variable"

            Case "Label Info 5"

            Case "Label Info 6"

            Case "Label Info 7"

            Case "Label Info 8"

            Case "Filler Qty"

            Case "Rotate Angle"

            Case "Start Point Longest Side"

            Case "Nest Rotation"

            Case "Mirror"

            Case "Mirror Type"

            Case "Veneer Match Name"

            Case "Veneer Match Location Point"

            Case "Veneer Match Rotation"

            Case "Packing Direction"

            Case "Nesting Start"

            Case "Sheet Origin"

            Case "NC Code Extension"

        End Select

    End Sub

    ''' <summary>
    ''' Does nothing when no stored format has the given name. In that case the grids and option
    ''' buttons keep their current state.
    ''' </summary>
    Public Sub ApplyFormat(ByVal pstrFormatName As String)

        ' Formats are compared by exact FormatName, so the match is case-sensitive under the
        ' default binary string comparison.
        For Each tFormat As rcNewDataLayer.WizFormat In Data.Entity_List_WizFormats

            If tFormat.FormatName = pstrFormatName Then
                ' The grids are laid out before the option buttons are set, so an exception thrown
                ' while parsing leaves the material options unchanged.
                Call FormatGrid(tFormat.FormatSpec)

                ' The two option buttons are always set as an opposite pair. A True flag selects
                ' material by code, and False selects material by description.
                If tFormat.MaterialFormat Then

                    optMatCode.Checked = True
                    optMatDesc.Checked = False

                Else

                    optMatCode.Checked = False
                    optMatDesc.Checked = True

                End If

                ' Only the first format with a matching name is applied. Later duplicates with the
                ' same name are ignored.
                Exit For
            End If

        Next

    End Sub

End Class
