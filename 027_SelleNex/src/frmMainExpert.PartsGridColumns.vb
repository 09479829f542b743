' Builds the columns of the parts grid dgParts and restores each column's visibility, order and
' width from per-user settings. FormatDgParts clears the grid and then adds the following columns:
' an image column; text columns for part number, name, quantity, the three dimensions and full
' path; a material combo bound to Data.dvMaterials; a run of checkbox columns; and two hidden GUID
' columns. For every column except the GUID ones, it asks GetDGColumnProperties for a layout. That
' function reads a packed string saved under the Mac2Code application settings and falls back to
' hard-coded defaults when nothing is saved. The checkbox columns also copy their visibility onto
' matching context-menu items.
Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

    Private Const Qty As String = "12"

    ''' <summary>
    ''' Rebuilds dgParts from nothing, so calling it again reapplies whatever layout is currently
    ''' saved. Each column looks up its layout with the same string it uses as its Name, so renaming
    ''' a column's key means earlier saved settings for it are no longer found and its defaults
    ''' apply instead.
    ''' </summary>
    Sub FormatDgParts()
        ' Holds the layout of whichever column is being built; it is overwritten by each
        ' GetDGColumnProperties call before that column's Width, DisplayIndex and Visible are
        ' copied from it.
        Dim propsCol As DGPartColumnProperties

        Try
            With dgParts
                ' cboCol and imageCol are each used once, but txtCol and chkCol are reassigned
                ' with New before every later column. A column object can belong to only one
                ' grid's collection, and adding the same instance twice would fail.
                Dim cboCol As New DataGridViewComboBoxColumn
                Dim txtCol As New DataGridViewTextBoxColumn

                Dim imageCol As New DataGridViewImageColumn


                ' Clear out any columns
                .Columns.Clear()

                ' Set row height
                .RowTemplate.Height = 20

                ' Disable new row button
                .AllowUserToAddRows = False

                ' Hide the row headers
                .RowHeadersVisible = False


                ' Image Column
                With imageCol
                    ' Without a saved setting the image column is visible, first in display order
                    ' and 40 wide. Its header stays blank.
                    propsCol = GetDGColumnProperties("Image")
                    .HeaderText = ""
                    .Name = "Image"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible

                    .SortMode = DataGridViewColumnSortMode.Automatic

                    ' Light gray is applied here and on PartNum, PartName and FullPartName; the
                    ' checkbox columns set White, and the others leave the default.
                    .DefaultCellStyle.BackColor = Color.LightGray
                End With
                .Columns.Add(imageCol)

                ' Part Number
                With txtCol
                    propsCol = GetDGColumnProperties("PartNum")
                    .HeaderText = "Part#"
                    .Name = "PartNum"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible


                    ' PartNum is the only text column typed as Int32, so edits in it are parsed as
                    ' integers. The other text columns keep String values.
                    .ValueType = GetType(System.Int32)

                    .DefaultCellStyle.BackColor = Color.LightGray

                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(txtCol)


                ' Part Name
                txtCol = New DataGridViewTextBoxColumn
                ' txtCol now refers to a fresh column; the PartNum instance already belongs to
                ' dgParts.
                With txtCol
                    propsCol = GetDGColumnProperties("PartName")

                    .HeaderText = "Part"
                    .Name = "PartName"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible

                    .ValueType = GetType(System.String)

                    .DefaultCellStyle.BackColor = Color.LightGray
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(txtCol)

                ' Part Qty
                txtCol = New DataGridViewTextBoxColumn
                With txtCol
                    propsCol = GetDGColumnProperties("Qty")
                    .HeaderText = "Qty"
                    ' Qty centres both its header and its cells, as do the three dimension columns
                    ' and the checkbox headers.
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .Name = "Qty"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible

                    .ValueType = GetType(System.String)

                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(txtCol)

                ' Material
                With cboCol
                    ' The material column is a combo whose stored cell value is a MaterialId and
                    ' whose shown text is a description or a code.
                    propsCol = GetDGColumnProperties("MaterialId")
                    .HeaderText = "Material"
                    .Name = "MaterialId"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible

                    ' Int64 here must agree with the type of MaterialId in dvMaterials. A cell
                    ' value that matches no MaterialId in the list is reported through the grid's
                    ' DataError event rather than shown.
                    .ValueType = GetType(System.Int64)
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet

                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                    ' The combo lists whatever rows the dvMaterials view holds, so filtering or
                    ' sorting that view changes the choices in every row.
                    .DataSource = Data.dvMaterials
                    .ValueMember = "MaterialId"

                    ' Reads the first row of dvSystemDefaults, so that view must hold at least one
                    ' row. A MatDescCode of 0 shows descriptions and 1 shows codes; any other
                    ' value leaves DisplayMember unset.
                    If Data.dvSystemDefaults(0).Item("MatDescCode") = 0 Then
                        .DisplayMember = "MatDesc" ' Desc
                    ElseIf Data.dvSystemDefaults(0).Item("MatDescCode") = 1 Then
                        .DisplayMember = "MatCode" ' Code
                    End If
                    ' AutoComplete lets typed characters jump to a matching item in the combo's
                    ' list.
                    .AutoComplete = True
                    .SortMode = DataGridViewColumnSortMode.Automatic

                End With
                .Columns.Add(cboCol)

                ' Part X Length
                txtCol = New DataGridViewTextBoxColumn()
                With txtCol
                    ' The three dimension columns share one pattern: String values, centred, 50
                    ' wide by default at display positions 5, 6 and 7.
                    propsCol = GetDGColumnProperties("XDim")
                    .HeaderText = "X Dim"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .Name = "XDim"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible

                    .ValueType = GetType(System.String)

                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(txtCol)

                ' Part Y Length
                txtCol = New DataGridViewTextBoxColumn()
                With txtCol
                    propsCol = GetDGColumnProperties("YDim")
                    .HeaderText = "Y Dim"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .Name = "YDim"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible

                    .ValueType = GetType(System.String)

                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(txtCol)

                ' Part Z Length
                txtCol = New DataGridViewTextBoxColumn()
                With txtCol
                    propsCol = GetDGColumnProperties("ZDim")
                    .HeaderText = "Z Dim"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .Name = "ZDim"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible

                    .ValueType = GetType(System.String)

                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(txtCol)

                ' Full Path to Part
                txtCol = New DataGridViewTextBoxColumn()
                With txtCol
                    ' The full path defaults to 300 wide, the widest column, and is left-aligned.
                    propsCol = GetDGColumnProperties("FullPartName")
                    .HeaderText = "Full Path to Part"
                    .Name = "FullPartName"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible

                    .ValueType = GetType(System.String)

                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    .DefaultCellStyle.BackColor = Color.LightGray
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(txtCol)


                ' Rotate Part
                Dim chkCol As New DataGridViewCheckBoxColumn()
                ' From here on, each checkbox column holds a Boolean. By default it is hidden, 60
                ' wide, and placed at display positions 9 through 17 in the order added.
                With chkCol
                    propsCol = GetDGColumnProperties("RotatePart")
                    .HeaderText = "Rotate"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .Name = "RotatePart"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible
                    ' Mirrors the column's visibility onto its context-menu item, so the menu's
                    ' tick matches what the grid shows when the layout is built. The text columns
                    ' above have no such item set here.
                    Me.cmnuDgParts_Columns_RotatePart.Checked = .Visible

                    .ValueType = GetType(System.Boolean)

                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .DefaultCellStyle.BackColor = Color.White
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(chkCol)

                ' Ignore Layer Panel
                chkCol = New DataGridViewCheckBoxColumn
                With chkCol
                    propsCol = GetDGColumnProperties("IgnorePanel")
                    .HeaderText = "Ignore Layer Panel"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .Name = "IgnorePanel"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible
                    ' Same menu mirroring as RotatePart, for the IgnorePanel column.
                    Me.cmnuDgParts_Columns_IgnoreLayerPanel.Checked = .Visible

                    .ValueType = GetType(System.Boolean)

                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .DefaultCellStyle.BackColor = Color.White
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(chkCol)

                ' Start Point on Longest Side
                chkCol = New DataGridViewCheckBoxColumn
                With chkCol
                    propsCol = GetDGColumnProperties("StartPointLong")
                    .HeaderText = "Start Longest"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .Name = "StartPointLong"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible
                    ' Same menu mirroring, for StartPointLong.
                    Me.cmnuDgParts_Columns_StartPointLongestSide.Checked = .Visible

                    .ValueType = GetType(System.Boolean)

                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .DefaultCellStyle.BackColor = Color.White
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(chkCol)

                ' Manual Origin
                chkCol = New DataGridViewCheckBoxColumn
                With chkCol
                    ' The settings key and the column Name share this exact spelling; a saved
                    ' layout is found only under it.
                    propsCol = GetDGColumnProperties("ManualOrgin")
                    .HeaderText = "Manual Origin"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .Name = "ManualOrgin"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible
                    ' Same menu mirroring, for the ManualOrgin column.
                    Me.cmnuDgParts_Columns_ManualOrigin.Checked = .Visible

                    .ValueType = GetType(System.Boolean)

                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .DefaultCellStyle.BackColor = Color.White
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(chkCol)

                ' Nest and Code as Single Part
                chkCol = New DataGridViewCheckBoxColumn
                With chkCol
                    propsCol = GetDGColumnProperties("NestAndCodeAsSinglePart")
                    .HeaderText = "Nest and Code as Single Part"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .Name = "NestAndCodeAsSinglePart"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible
                    ' Same menu mirroring, for NestAndCodeAsSinglePart.
                    Me.cmnuDgParts_Columns_NestAndCodeAsSinglePart.Checked = .Visible

                    .ValueType = GetType(System.Boolean)

                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .DefaultCellStyle.BackColor = Color.White
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(chkCol)

                ' Nest
                chkCol = New DataGridViewCheckBoxColumn
                With chkCol
                    propsCol = GetDGColumnProperties("NestPart")
                    .HeaderText = "Nest"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .Name = "NestPart"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible
                    ' Same menu mirroring, for NestPart.
                    Me.cmnuDgParts_Columns_NestPart.Checked = .Visible

                    .ValueType = GetType(System.Boolean)

                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .DefaultCellStyle.BackColor = Color.White
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(chkCol)

                ' Code as Single Part
                chkCol = New DataGridViewCheckBoxColumn
                With chkCol
                    propsCol = GetDGColumnProperties("CodeAsSinglePart")
                    .HeaderText = "Code as Single Part"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .Name = "CodeAsSinglePart"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible
                    ' Same menu mirroring, for CodeAsSinglePart.
                    Me.cmnuDgParts_Columns_CodeAsSinglePart.Checked = .Visible

                    .ValueType = GetType(System.Boolean)

                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .DefaultCellStyle.BackColor = Color.White
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(chkCol)

                ' Has Backside Macro
                chkCol = New DataGridViewCheckBoxColumn
                With chkCol
                    propsCol = GetDGColumnProperties("HasBacksideMacro")
                    .HeaderText = "Has Backside Macro"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .Name = "HasBacksideMacro"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible
                    ' Same menu mirroring, for HasBacksideMacro.
                    Me.cmnuDgParts_Columns_HasBacksideMacro.Checked = .Visible

                    .ValueType = GetType(System.Boolean)

                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .DefaultCellStyle.BackColor = Color.White
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(chkCol)

                ' Shape Done
                chkCol = New DataGridViewCheckBoxColumn
                With chkCol
                    propsCol = GetDGColumnProperties("ShapeDone")
                    .HeaderText = "ShapeDone"
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .Name = "ShapeDone"
                    .Width = propsCol.Width
                    .DisplayIndex = propsCol.DisplayIndex
                    .Visible = propsCol.Visible
                    ' Same menu mirroring, for ShapeDone, the last checkbox column.
                    Me.cmnuDgParts_Columns_ShapeDone.Checked = .Visible

                    .ValueType = GetType(System.Boolean)

                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .DefaultCellStyle.BackColor = Color.White
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(chkCol)

                ' Part GUID
                txtCol = New DataGridViewTextBoxColumn()
                ' The two GUID columns skip GetDGColumnProperties and are created hidden. Their
                ' width and order come from the grid's own defaults rather than from saved
                ' settings.
                With txtCol
                    .HeaderText = "PartGUID"
                    .Name = "PartGUID"
                    .ValueType = GetType(System.String)
                    .Visible = False
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(txtCol)

                ' Job GUID
                txtCol = New DataGridViewTextBoxColumn()
                ' JobGUID is built like PartGUID: hidden, String-typed, with no saved layout.
                With txtCol
                    .HeaderText = "JobGUID"
                    .Name = "JobGUID"
                    .ValueType = GetType(System.String)
                    .Visible = False
                    .SortMode = DataGridViewColumnSortMode.Automatic
                End With
                .Columns.Add(txtCol)

            End With

        Catch ex As Exception
            ' Any exception stops the build where it occurs. Columns already added stay in the
            ' grid, and the rest are missing until FormatDgParts runs again. The message, base
            ' exception, full text and method name are passed to ErrorWrapper, and the exception
            ' does not propagate.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, Reflection.MethodBase.GetCurrentMethod.Name, "", "")
        End Try
    End Sub


    ''' <summary>
    ''' Returns the visibility, display position and width for one parts-grid column. It uses the
    ''' user's saved string when one exists and otherwise the built-in default for that column name.
    ''' </summary>
    Private Function GetDGColumnProperties(ByVal Column As String) As DGPartColumnProperties
        Dim propsCol As DGPartColumnProperties
        Dim DGSetting As String

        ' GetSetting reads a per-user value from the Visual Basic program-settings area of the
        ' registry. "N/A" is the fallback returned when no value is stored, and it is used as the
        ' signal to take the defaults below.
        DGSetting = GetSetting("Mac2Code", "DGPartsCols", Column, "N/A")

        If DGSetting <> "N/A" Then

            ' The saved string is fixed-width: character 1 is visibility, characters 2–3 are the
            ' display index, and characters 4–7 are the width. For example, "1030150" gives
            ' Visible True, DisplayIndex 3 and Width 150.
            propsCol.Visible = CBool(Mid$(DGSetting, 1, 1))
            ' The two-character slot allows display indexes up to 99, which covers positions 0–17
            ' used by the defaults.
            propsCol.DisplayIndex = CInt(Mid$(DGSetting, 2, 2))
            ' Mid$ returns fewer characters when the string is shorter. "1050" yields width text
            ' "0", while a saved value shorter than four characters leaves nothing for CInt to
            ' convert.
            propsCol.Width = CInt(Mid$(DGSetting, 4, 4))
        Else
            ' With nothing saved, the first nine columns are visible with widths of 40–300 and
            ' indexes 0–8. The nine checkbox columns are hidden, 60 wide, with indexes 9–17. A
            ' name not listed here gets none of its fields assigned.
            If Column = "Image" Then
                propsCol.Visible = True
                propsCol.DisplayIndex = 0
                propsCol.Width = 40
            ElseIf Column = "PartNum" Then
                propsCol.Visible = True
                propsCol.DisplayIndex = 1
                propsCol.Width = 40
            ElseIf Column = "PartName" Then
                propsCol.Visible = True
                propsCol.DisplayIndex = 2
                propsCol.Width = 100

            ElseIf Column = "Qty" Then
                propsCol.Visible = True
                propsCol.DisplayIndex = 3
                propsCol.Width = 50

            ElseIf Column = "MaterialId" Then
                propsCol.Visible = True
                propsCol.DisplayIndex = 4
                propsCol.Width = 150

            ElseIf Column = "XDim" Then
                propsCol.Visible = True
                propsCol.DisplayIndex = 5
                propsCol.Width = 50

            ElseIf Column = "YDim" Then
                propsCol.Visible = True
                propsCol.DisplayIndex = 6
                propsCol.Width = 50

            ElseIf Column = "ZDim" Then
                propsCol.Visible = True
                propsCol.DisplayIndex = 7
                propsCol.Width = 50

            ElseIf Column = "FullPartName" Then
                propsCol.Visible = True
                propsCol.DisplayIndex = 8
                propsCol.Width = 300

            ElseIf Column = "RotatePart" Then
                propsCol.Visible = False
                propsCol.DisplayIndex = 9
                propsCol.Width = 60

            ElseIf Column = "IgnorePanel" Then
                propsCol.Visible = False
                propsCol.DisplayIndex = 10
                propsCol.Width = 60

            ElseIf Column = "StartPointLong" Then
                propsCol.Visible = False
                propsCol.DisplayIndex = 11
                propsCol.Width = 60

            ElseIf Column = "ManualOrgin" Then
                propsCol.Visible = False
                propsCol.DisplayIndex = 12
                propsCol.Width = 60

            ElseIf Column = "NestAndCodeAsSinglePart" Then
                propsCol.Visible = False
                propsCol.DisplayIndex = 13
                propsCol.Width = 60

            ElseIf Column = "NestPart" Then
                propsCol.Visible = False
                propsCol.DisplayIndex = 14
                propsCol.Width = 60

            ElseIf Column = "CodeAsSinglePart" Then
                propsCol.Visible = False
                propsCol.DisplayIndex = 15
                propsCol.Width = 60

            ElseIf Column = "HasBacksideMacro" Then
                propsCol.Visible = False
                propsCol.DisplayIndex = 16
                propsCol.Width = 60

            ElseIf Column = "ShapeDone" Then
                propsCol.Visible = False
                propsCol.DisplayIndex = 17
                propsCol.Width = 60
            End If
        End If


        ' Assigning to the function name sets the return value, which is the structure filled
        ' above.
        GetDGColumnProperties = propsCol
    End Function

End Class
