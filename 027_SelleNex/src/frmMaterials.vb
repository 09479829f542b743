' Runs the materials window: a grid of material records with create, copy, edit, delete, duplicate
' highlighting, scrap clearing and import and export. The grid is filled from the shared view
' Data.dvMaterials. Edits go back into the row found by MaterialId, using a temporary RowFilter
' that is cleared right after. Most methods need that view unfiltered and sorted by MatDesc, so
' that grid row N and view row N are the same material. FormatDgMaterials must run before
' LoadDgMaterials, because every method reaches grid cells by the column names it creates.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.IO
Imports rcZip


Public Class frmMaterials

    ''' <summary>
    ''' Set True when any cell edit begins and reset by SaveMaterials; no other shown code reads or
    ''' writes it.
    ''' </summary>
    Private bChangesMade As Boolean
    ''' <summary>
    ''' Archive handle shared by the export and import handlers. Each one assigns a new instance and
    ''' closes it before it returns.
    ''' </summary>
    Private zipFile As rcZip.ZipFile

#Region "Form Events"

    ''' <summary>
    ''' Builds the columns, fills them from Data.dvMaterials, then marks duplicates. The order
    ''' matters: loading needs the named columns, and HighlightDuplicates reads values from grid
    ''' cells that must already be filled.
    ''' </summary>
    Private Sub frmMaterials_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Rotates the export drop-down button's bitmap a quarter turn clockwise in place. The
        ' rotation is applied to the image object each time this form loads.
        tsddbExport.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)

        ' Enables the job details button on the MDI parent's toolbar while the materials window is
        ' open.
        frmMDIMain.tsbJobDetails.Enabled = True

        FormatDgMaterials()
        LoadDgMaterials()

        ' If duplicate marking throws, the catch clears the view's filter, because the rest of the
        ' form expects the view unfiltered.
        Try
            HighlightDuplicates()
        Catch ex As Exception
            Data.dvMaterials.RowFilter = "" 'should never execute
        End Try

    End Sub

    ''' <summary>
    ''' Adds every grid column in code. The column names are the keys that LoadDgMaterials,
    ''' CellValidated, EditMaterials and DeleteMaterials use to reach cells. CellValidated and
    ''' SaveMaterials also treat them as column names in Data.dvMaterials, so a rename here must
    ''' match the table's columns. MatDesc is added first, and CopyMaterial reads the description by
    ''' column index 0.
    ''' </summary>
    Private Sub FormatDgMaterials()

        Dim dgTextBoxColumn As DataGridViewTextBoxColumn
        Dim dgCheckBoxColumn As DataGridViewCheckBoxColumn

        ' Sets the row template height before any rows exist, so each row added by LoadDgMaterials
        ' is 20 pixels high.
        Me.dgMaterials.RowTemplate.Height = 20 'set height of all rows in grid

        With dgMaterials

            ' Users cannot add rows directly in the grid. New materials come only from NewMaterial
            ' and CopyMaterial, which reload the grid afterwards.
            .AllowUserToAddRows = False

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "MatDesc"
                .Width = 150
                ' Limits typed descriptions to 30 characters. Text copied in from the properties
                ' form or the view is not limited by this setting.
                .MaxInputLength = 30
                .ValueType = GetType(String)
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "MatCode"
                .Width = 65
                ' Material codes are limited to 8 typed characters. HighlightDuplicates compares
                ' codes without regard to case.
                .MaxInputLength = 8
                .ValueType = GetType(String)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "XDim"
                .Width = 60
                ' With a Double ValueType the grid parses the typed text into a number.
                ' CellValidating checks the sign before the parsed value is committed.
                .ValueType = GetType(Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "YDim"
                .Width = 60
                .ValueType = GetType(Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "Thickness"
                .Width = 75

                .ValueType = GetType(Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "BridgeWidth"
                .Width = 60

                .ValueType = GetType(Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "LEdgeAllowance"
                .Width = 70

                .ValueType = GetType(Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "REdgeAllowance"
                .Width = 70

                .ValueType = GetType(Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "TEdgeAllowance"
                .Width = 70

                .ValueType = GetType(Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "BEdgeAllowance"
                .Width = 70

                .ValueType = GetType(Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "IrEdgeAllowance"
                .Width = 70

                .ValueType = GetType(Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "Rotation"
                .Width = 60
                ' Rotation is held as text. LoadDgMaterials puts "0" in place of a null or blank
                ' rotation in both the grid and the view.
                .ValueType = GetType(String)
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            ' The three check box columns (CutScrap, InventoryScrap, UseScrap), plus
            ' AltMatDecreaseQty below, have no ValueType set. They take whatever value
            ' LoadDgMaterials copies from the view.
            dgCheckBoxColumn = New DataGridViewCheckBoxColumn
            With dgCheckBoxColumn
                .Name = "CutScrap"
                .Width = 70
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgCheckBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "ScrapCutDistFromPart"
                .Width = 90
                .ValueType = GetType(Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "MinDropOff"
                .Width = 70
                .ValueType = GetType(Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            dgCheckBoxColumn = New DataGridViewCheckBoxColumn
            With dgCheckBoxColumn
                .Name = "InventoryScrap"
                .Width = 70
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgCheckBoxColumn)

            dgCheckBoxColumn = New DataGridViewCheckBoxColumn
            With dgCheckBoxColumn
                .Name = "UseScrap"
                .Width = 70
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgCheckBoxColumn)

            ' The five attribute columns are hidden. They exist so that their values can travel
            ' between the view, the grid and the properties form that EditMaterials opens.
            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "Attribute1"
                .ValueType = GetType(String)
                .Visible = False
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "Attribute2"
                .ValueType = GetType(String)
                .Visible = False
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "Attribute3"
                .ValueType = GetType(String)
                .Visible = False
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "Attribute4"
                .ValueType = GetType(String)
                .Visible = False
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "Attribute5"
                .ValueType = GetType(String)
                .Visible = False
            End With
            .Columns.Add(dgTextBoxColumn)

            ' Hidden key column. DBNull here marks a material that is not yet saved: CellValidated
            ' skips such rows, and DeleteMaterials finds them by description instead.
            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .HeaderText = "MaterialID"
                .Name = "MaterialId"
                .ValueType = GetType(Integer)
                .Visible = False
            End With
            .Columns.Add(dgTextBoxColumn)

            ' Hidden marker column. LoadDgMaterials sets it to "Z" on every row, and EditMaterials
            ' compares the first returned row's value with "D".
            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .HeaderText = "TranID"
                .Name = "TranID"
                .ValueType = GetType(String)
                .Visible = False
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "Cost"
                .Width = 70

                .ValueType = GetType(Double)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "JobsPerCart"
                .Width = 70

                ' Short columns hold whole numbers from -32768 to 32767. CellValidating further
                ' limits Qty to 0..999 and Priority to 0..99.
                .ValueType = GetType(Short)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "OpenCartThreshold"
                .Width = 70

                .ValueType = GetType(Short)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "Qty"
                .Width = 70

                .ValueType = GetType(Short)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            'Added priority
            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "Priority"
                .Width = 70

                .ValueType = GetType(Short)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            'Material Handling Code
            dgTextBoxColumn = New DataGridViewTextBoxColumn
            With dgTextBoxColumn
                .Name = "MaterialHandlingCode"
                .Width = 100
                .ValueType = GetType(String)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgTextBoxColumn)

            'Alternate Material Quantity Adjustment
            dgCheckBoxColumn = New DataGridViewCheckBoxColumn
            With dgCheckBoxColumn
                .Name = "AltMatDecreaseQty"
                .Width = 70
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            .Columns.Add(dgCheckBoxColumn)

        End With


    End Sub


    ''' <summary>
    ''' Rebuilds the grid from Data.dvMaterials, one grid row per view row in MatDesc order. Missing
    ''' values are repaired in both places as it goes: a non-numeric dimension becomes 0, a null
    ''' InventoryScrap or AltMatDecreaseQty becomes False, and a null or blank Rotation becomes "0".
    ''' Null Cost, JobsPerCart, OpenCartThreshold, Qty and Priority get fixed defaults. Grid row x
    ''' always corresponds to view row x at the end.
    ''' </summary>
    Private Sub LoadDgMaterials()

        Dim x As Integer
        Dim dvMaterials As DataView

        ' Clearing first makes the method re-entrant. Delete, New and Copy call it again to resync
        ' the grid after the view has changed.
        dgMaterials.Rows.Clear()
        ' The local name refers to the same DataView object as Data.dvMaterials. The sort set on
        ' the next line therefore stays on the shared view, and HighlightDuplicates and later
        ' lookups see it.
        dvMaterials = Data.dvMaterials
        ' Sorting by description sets the row order that HighlightDuplicates relies on when it
        ' pairs view row N with grid row N.
        dvMaterials.Sort = "MatDesc ASC"

        ' An empty view gives Count - 1 = -1, so the loop body never runs and the grid stays
        ' empty.
        For x = 0 To dvMaterials.Count - 1

            ' Rows.Add appends at the end, so the new row's index equals x. That is why every
            ' following line can address Rows(x).
            dgMaterials.Rows.Add()

            ' Trim drops padding from fixed-width values. ToString turns a DBNull description or
            ' code into an empty string rather than failing.
            dgMaterials.Rows(x).Cells("MatDesc").Value = Trim(dvMaterials(x).Item("MatDesc").ToString())
            dgMaterials.Rows(x).Cells("MatCode").Value = Trim(dvMaterials(x).Item("MatCode").ToString())

            'if x-dimension is numeric then set it otherwise set it to 0
            If IsNumeric(dvMaterials(x).Item("XDim")) Then
                dgMaterials.Rows(x).Cells("XDim").Value = CDbl(dvMaterials(x).Item("XDim"))
            Else
                ' For a null or non-numeric value, 0 goes into the grid and is written back into
                ' the view row. The view is then numeric too, and later saves store 0 instead of
                ' the bad value. The same pattern repeats for each dimension, allowance and
                ' distance column below.
                dgMaterials.Rows(x).Cells("XDim").Value = 0
                dvMaterials(x).Item("XDim") = 0
            End If

            If IsNumeric(dvMaterials(x).Item("YDim")) Then
                dgMaterials.Rows(x).Cells("YDim").Value = CDbl(dvMaterials(x).Item("YDim"))
            Else
                dgMaterials.Rows(x).Cells("YDim").Value = 0
                dvMaterials(x).Item("YDim") = 0
            End If

            If IsNumeric(dvMaterials(x).Item("Thickness")) Then
                dgMaterials.Rows(x).Cells("Thickness").Value = CDbl(dvMaterials(x).Item("Thickness"))
            Else
                dgMaterials.Rows(x).Cells("Thickness").Value = 0
                dvMaterials(x).Item("Thickness") = 0
            End If

            If IsNumeric(dvMaterials(x).Item("MinDropOff")) Then
                dgMaterials.Rows(x).Cells("MinDropOff").Value = CDbl(dvMaterials(x).Item("MinDropOff"))
            Else
                dgMaterials.Rows(x).Cells("MinDropOff").Value = 0
                dvMaterials(x).Item("MinDropOff") = 0
            End If

            If IsNumeric(dvMaterials(x).Item("BridgeWidth")) Then
                dgMaterials.Rows(x).Cells("BridgeWidth").Value = CDbl(dvMaterials(x).Item("BridgeWidth"))
            Else
                dgMaterials.Rows(x).Cells("BridgeWidth").Value = 0
                dvMaterials(x).Item("BridgeWidth") = 0

            End If

            If IsNumeric(dvMaterials(x).Item("LEdgeAllowance")) Then
                dgMaterials.Rows(x).Cells("LEdgeAllowance").Value = CDbl(dvMaterials(x).Item("LEdgeAllowance"))
            Else
                dgMaterials.Rows(x).Cells("LEdgeAllowance").Value = 0
                dvMaterials(x).Item("LEdgeAllowance") = 0

            End If

            If IsNumeric(dvMaterials(x).Item("REdgeAllowance")) Then
                dgMaterials.Rows(x).Cells("REdgeAllowance").Value = CDbl(dvMaterials(x).Item("REdgeAllowance"))
            Else
                dgMaterials.Rows(x).Cells("REdgeAllowance").Value = 0
                dvMaterials(x).Item("REdgeAllowance") = 0
            End If

            If IsNumeric(dvMaterials(x).Item("TEdgeAllowance")) Then
                dgMaterials.Rows(x).Cells("TEdgeAllowance").Value = CDbl(dvMaterials(x).Item("TEdgeAllowance"))
            Else
                dgMaterials.Rows(x).Cells("TEdgeAllowance").Value = 0
                dvMaterials(x).Item("TEdgeAllowance") = 0
            End If

            If IsNumeric(dvMaterials(x).Item("BEdgeAllowance")) Then
                dgMaterials.Rows(x).Cells("BEdgeAllowance").Value = CDbl(dvMaterials(x).Item("BEdgeAllowance"))
            Else
                dgMaterials.Rows(x).Cells("BEdgeAllowance").Value = 0
                dvMaterials(x).Item("BEdgeAllowance") = 0
            End If

            If IsNumeric(dvMaterials(x).Item("IrEdgeAllowance")) Then
                dgMaterials.Rows(x).Cells("IrEdgeAllowance").Value = CDbl(dvMaterials(x).Item("IrEdgeAllowance"))
            Else
                dgMaterials.Rows(x).Cells("IrEdgeAllowance").Value = 0
                dvMaterials(x).Item("IrEdgeAllowance") = 0
            End If


            ' CutScrap and UseScrap are passed through CStr and Trim as text into check box cells.
            ' The grid interprets that text as the check state.
            dgMaterials.Rows(x).Cells("CutScrap").Value = Trim(CStr(dvMaterials(x).Item("CutScrap")))

            If IsNumeric(dvMaterials(x).Item("ScrapCutDistFromPart")) Then
                dgMaterials.Rows(x).Cells("ScrapCutDistFromPart").Value = CDbl(dvMaterials(x).Item("ScrapCutDistFromPart"))
            Else
                dgMaterials.Rows(x).Cells("ScrapCutDistFromPart").Value = 0
                dvMaterials(x).Item("ScrapCutDistFromPart") = 0
            End If

            ' Only DBNull is replaced. Any stored value, True or False, is copied into the check
            ' box cell as it is.
            If IsDBNull(dvMaterials(x).Item("InventoryScrap")) Then
                dgMaterials.Rows(x).Cells("InventoryScrap").Value = False
                dvMaterials(x).Item("InventoryScrap") = False
            Else
                dgMaterials.Rows(x).Cells("InventoryScrap").Value = dvMaterials(x).Item("InventoryScrap")
            End If

            dgMaterials.Rows(x).Cells("UseScrap").Value = Trim(CStr(dvMaterials(x).Item("UseScrap")))
            ' MaterialId is copied unchanged, so a row not yet saved keeps DBNull here. That is
            ' the marker CellValidated and DeleteMaterials test.
            dgMaterials.Rows(x).Cells("MaterialID").Value = dvMaterials(x).Item("MaterialID")
            dgMaterials.Rows(x).Cells("Attribute1").Value = dvMaterials(x).Item("Attribute1")
            dgMaterials.Rows(x).Cells("Attribute2").Value = dvMaterials(x).Item("Attribute2")
            dgMaterials.Rows(x).Cells("Attribute3").Value = dvMaterials(x).Item("Attribute3")
            dgMaterials.Rows(x).Cells("Attribute4").Value = dvMaterials(x).Item("Attribute4")
            dgMaterials.Rows(x).Cells("Attribute5").Value = dvMaterials(x).Item("Attribute5")


            ' A null rotation and a blank one (for example "  ") are both normalised to "0" in the
            ' view and the grid, so Rotation is never empty after a load.
            If IsDBNull(dvMaterials(x).Item("Rotation")) Then
                dvMaterials(x).Item("Rotation") = "0"
                dgMaterials.Rows(x).Cells("Rotation").Value = "0"
            Else
                If Trim(CStr(dvMaterials(x).Item("Rotation"))) = "" Then
                    dvMaterials(x).Item("Rotation") = "0"
                    dgMaterials.Rows(x).Cells("Rotation").Value = "0"
                Else
                    dgMaterials.Rows(x).Cells("Rotation").Value = dvMaterials(x).Item("Rotation")
                End If
            End If

            ' The grid gets numeric 0.0, while the view gets the text "0.00". The view column
            ' converts the text to its own type when it is assigned.
            If IsDBNull(dvMaterials(x).Item("Cost")) Then
                dgMaterials.Rows(x).Cells("Cost").Value = 0.0
                dvMaterials(x).Item("Cost") = "0.00"
            Else
                dgMaterials.Rows(x).Cells("Cost").Value = dvMaterials(x).Item("Cost")
            End If

            ' Default of 100 jobs per cart for a null value, written both to the grid and back to
            ' the view row.
            If IsDBNull(dvMaterials(x).Item("JobsPerCart")) Then
                dgMaterials.Rows(x).Cells("JobsPerCart").Value = 100
                dvMaterials(x).Item("JobsPerCart") = "100"
            Else
                dgMaterials.Rows(x).Cells("JobsPerCart").Value = dvMaterials(x).Item("JobsPerCart")
            End If

            If IsDBNull(dvMaterials(x).Item("OpenCartThreshold")) Then
                dgMaterials.Rows(x).Cells("OpenCartThreshold").Value = 95
                dvMaterials(x).Item("OpenCartThreshold") = "95"
            Else
                dgMaterials.Rows(x).Cells("OpenCartThreshold").Value = dvMaterials(x).Item("OpenCartThreshold")
            End If

            If IsDBNull(dvMaterials(x).Item("Qty")) Then
                dgMaterials.Rows(x).Cells("Qty").Value = 999
                dvMaterials(x).Item("Qty") = "999"
            Else
                dgMaterials.Rows(x).Cells("Qty").Value = dvMaterials(x).Item("Qty")
            End If

            If IsDBNull(dvMaterials(x).Item("Priority")) Then
                dgMaterials.Rows(x).Cells("Priority").Value = 10
                dvMaterials(x).Item("Priority") = "10"
            Else
                dgMaterials.Rows(x).Cells("Priority").Value = dvMaterials(x).Item("Priority")
            End If

            If IsDBNull(dvMaterials(x).Item("AltMatDecreaseQty")) Then
                dgMaterials.Rows(x).Cells("AltMatDecreaseQty").Value = False
                dvMaterials(x).Item("AltMatDecreaseQty") = False
            Else
                dgMaterials.Rows(x).Cells("AltMatDecreaseQty").Value = dvMaterials(x).Item("AltMatDecreaseQty")
            End If

            ' Utilities.CheckNull is called with the string type code, so a null handling code
            ' reaches the grid in the form that helper produces for strings.
            dgMaterials.Rows(x).Cells("MaterialHandlingCode").Value = Utilities.CheckNull(dvMaterials(x).Item("MaterialHandlingCode"), rcMiscFunctions.clsUtility.nVarType.vbString)

            ' Every loaded row is tagged "Z". EditMaterials only skips copying results back when
            ' the properties form returns "D" in this column.
            dgMaterials.Rows(x).Cells("TranId").Value = "Z"

        Next x

    End Sub


    ''' <summary>
    ''' Marks materials whose code or description, compared without regard to case, equals another
    ''' material's. Each view row is compared with every view row, including itself. So a matchCount
    ''' above 1 means at least one other row matches. When that happens, every grid row whose code
    ''' or description equals the outer row's is painted yellow. Example: "OAK-1"/"Oak" and
    ''' "oak-1"/"Pine" share a code once upper-cased. The outer pass over the first row reaches
    ''' count 2, and both grid rows turn yellow. The cost grows with the square of the row count,
    ''' times the grid size for each hit.
    ''' </summary>
    Private Sub HighlightDuplicates()

        ' matchCount is reset for each outer row. colorRow walks the grid, not the view.
        Dim matchCount, outerRow, innerRow, colorRow As Integer

        With Data.dvMaterials


            ' Reads through the shared view, so any RowFilter still active when this runs limits
            ' which materials are compared. Callers clear the filter before calling.
            For outerRow = 0 To .Count - 1

                matchCount = 0

                For innerRow = 0 To .Count - 1

                    ' Or, not OrElse, so both comparisons are always evaluated. ToString makes
                    ' DBNull compare as an empty string, so two rows with blank codes count as a
                    ' match.
                    If .Item(outerRow).Item("MatCode").ToString.ToUpper = .Item(innerRow).Item("MatCode").ToString.ToUpper Or .Item(outerRow).Item("MatDesc").ToString.ToUpper = .Item(innerRow).Item("MatDesc").ToString.ToUpper Then

                        matchCount = matchCount + 1 ' found a matching row
                        ' The first match is the row itself. Only a second match shows a real
                        ' duplicate, and every further match repaints the same rows again.
                        If matchCount > 1 Then ' need to color matching rows

                            ' Searches the grid by value instead of by index, so the colouring is
                            ' correct even if grid and view rows are ordered differently.
                            For colorRow = 0 To dgMaterials.RowCount - 1

                                If .Item(outerRow).Item("MatCode").ToString.ToUpper = dgMaterials.Item("MatCode", colorRow).Value.ToString.ToUpper Or .Item(outerRow).Item("MatDesc").ToString.ToUpper = dgMaterials.Item("MatDesc", colorRow).Value.ToString.ToUpper Then
                                    dgMaterials.Rows(colorRow).DefaultCellStyle.BackColor = Color.Yellow
                                End If

                            Next

                        End If

                    Else

                        ' Grid row outerRow is taken to be view row outerRow, which holds only
                        ' with the sort from LoadDgMaterials and an empty filter. The bound check
                        ' skips view rows the grid does not have.
                        ' A row that has already matched twice keeps its yellow.
                        If outerRow < dgMaterials.RowCount AndAlso matchCount < 2 Then
                            dgMaterials.Rows(outerRow).DefaultCellStyle.BackColor = Color.White
                        End If


                    End If


                Next innerRow

            Next outerRow
            ' Leaves the shared view unfiltered for the next caller.
            .RowFilter = ""
        End With

    End Sub

    ''' <summary>
    ''' Toolbar entry point for editing the selected materials. The wait cursor shows while the
    ''' properties dialog is prepared.
    ''' </summary>
    Private Sub tsbProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbProperties.Click

        Cursor.Current = Cursors.WaitCursor
        EditMaterials()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Any edit in any cell sets the changes flag, including edits to existing materials and not
    ''' only new ones.
    ''' </summary>
    Private Sub dgMaterials_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgMaterials.CellBeginEdit

        bChangesMade = True 'for when you first add a material

    End Sub

    ''' <summary>
    ''' After a cell passes validation, copies only that cell's value into the matching view row.
    ''' The row is found by filtering the view on MaterialId, and the filter is cleared again so the
    ''' other methods see every row. Only the in-memory view changes here; saving happens in
    ''' EditMaterials or when OK is pressed.
    ''' </summary>
    Private Sub dgMaterials_CellValidated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMaterials.CellValidated

        With Data.dvMaterials

            ' Rows with no MaterialId are not yet saved and have no view row to match, so their
            ' edits are not copied back here.
            If IsDBNull(dgMaterials.Item("MaterialId", e.RowIndex).Value) Then Exit Sub
            ' The id is joined into the filter expression as a number, for example "MaterialId =
            ' 42". Only a matching row survives, and it is always view index 0.
            .RowFilter = "MaterialId = " & dgMaterials.Item("MaterialId", e.RowIndex).Value
            If .Count > 0 Then
                ' BeginEdit and EndEdit wrap the column assignment, so the change is committed to
                ' the row as one edit.
                .Item(0).BeginEdit()
                ' The If/ElseIf chain copies the cell whose column was validated. Column names
                ' here match the view's column names one to one. A column not in the chain, such
                ' as TranID or MaterialId, is never written back.
                If dgMaterials.Columns(e.ColumnIndex).Name = "MatDesc" Then
                    .Item(0).Item("MatDesc") = dgMaterials.Item("MatDesc", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "MatCode" Then
                    .Item(0).Item("MatCode") = dgMaterials.Item("MatCode", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "MaterialHandlingCode" Then
                    .Item(0).Item("MaterialHandlingCode") = dgMaterials.Item("MaterialHandlingCode", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "XDim" Then
                    .Item(0).Item("XDim") = dgMaterials.Item("XDim", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "YDim" Then
                    .Item(0).Item("YDim") = dgMaterials.Item("YDim", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "Thickness" Then
                    .Item(0).Item("Thickness") = dgMaterials.Item("Thickness", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "MinDropOff" Then
                    .Item(0).Item("MinDropOff") = dgMaterials.Item("MinDropOff", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "BridgeWidth" Then
                    .Item(0).Item("BridgeWidth") = dgMaterials.Item("BridgeWidth", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "LEdgeAllowance" Then
                    .Item(0).Item("LEdgeAllowance") = dgMaterials.Item("LEdgeAllowance", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "REdgeAllowance" Then
                    .Item(0).Item("REdgeAllowance") = dgMaterials.Item("REdgeAllowance", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "TEdgeAllowance" Then
                    .Item(0).Item("TEdgeAllowance") = dgMaterials.Item("TEdgeAllowance", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "BEdgeAllowance" Then
                    .Item(0).Item("BEdgeAllowance") = dgMaterials.Item("BEdgeAllowance", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "IrEdgeAllowance" Then
                    .Item(0).Item("IrEdgeAllowance") = dgMaterials.Item("IrEdgeAllowance", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "Rotation" Then
                    .Item(0).Item("Rotation") = dgMaterials.Item("Rotation", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "CutScrap" Then
                    .Item(0).Item("CutScrap") = dgMaterials.Item("CutScrap", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "ScrapCutDistFromPart" Then
                    .Item(0).Item("ScrapCutDistFromPart") = dgMaterials.Item("ScrapCutDistFromPart", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "InventoryScrap" Then
                    .Item(0).Item("InventoryScrap") = dgMaterials.Item("InventoryScrap", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "UseScrap" Then
                    .Item(0).Item("UseScrap") = dgMaterials.Item("UseScrap", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "Attribute1" Then
                    .Item(0).Item("Attribute1") = dgMaterials.Item("Attribute1", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "Attribute2" Then
                    .Item(0).Item("Attribute2") = dgMaterials.Item("Attribute2", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "Attribute3" Then
                    .Item(0).Item("Attribute3") = dgMaterials.Item("Attribute3", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "Attribute4" Then
                    .Item(0).Item("Attribute4") = dgMaterials.Item("Attribute4", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "Attribute5" Then
                    .Item(0).Item("Attribute5") = dgMaterials.Item("Attribute5", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "Cost" Then
                    .Item(0).Item("Cost") = dgMaterials.Item("Cost", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "JobsPerCart" Then
                    .Item(0).Item("JobsPerCart") = dgMaterials.Item("JobsPerCart", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "OpenCartThreshold" Then
                    .Item(0).Item("OpenCartThreshold") = dgMaterials.Item("OpenCartThreshold", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "Qty" Then
                    .Item(0).Item("Qty") = dgMaterials.Item("Qty", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "Priority" Then
                    .Item(0).Item("Priority") = dgMaterials.Item("Priority", e.RowIndex).Value
                ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "AltMatDecreaseQty" Then
                    .Item(0).Item("AltMatDecreaseQty") = dgMaterials.Item("AltMatDecreaseQty", e.RowIndex).Value
                End If
                ' Commits the proposed value. A value the view column cannot accept fails here.
                .Item(0).EndEdit()

            End If
            ' Clearing the filter restores the full sorted view that LoadDgMaterials and
            ' HighlightDuplicates index into.
            Data.dvMaterials.RowFilter = ""

        End With

    End Sub

    ''' <summary>
    ''' Checks the typed text before the grid commits it. Setting e.Cancel keeps the user in the
    ''' cell until the value is fixed. Dimension, drop-off, bridge and edge columns reject only
    ''' negative numbers and let non-numeric text through this check. Distance, cost, cart, quantity
    ''' and priority columns also reject non-numeric text. Each message picks its text by
    ''' Data.Defaults.LanguageId, and any language other than English or Chinese gets the English
    ''' text.
    ''' </summary>
    Private Sub dgMaterials_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgMaterials.CellValidating

        'do some simple validation
        If dgMaterials.Columns(e.ColumnIndex).Name = "XDim" Then

            ' IsNumeric guards the CDbl conversion, so text such as "abc" never reaches it. Such
            ' text is left for the grid's own conversion to the column's Double type.
            If IsNumeric(e.FormattedValue) Then

                If CDbl(e.FormattedValue) < 0 Then

                    ' Chooses the message language. Case Else repeats the English text, so an
                    ' unknown language id still gets a message.
                    Select Case Data.Defaults.LanguageId
                        Case English
                            MessageBox.Show("X-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Chinese
                            MessageBox.Show("X 特点能够不是少于 0。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("X-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

                    ' Cancelling holds focus in the cell with the rejected value still shown.
                    e.Cancel = True

                End If

            End If

        ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "YDim" Then

            If IsNumeric(e.FormattedValue) Then

                If CDbl(e.FormattedValue) < 0 Then
                    Select Case Data.Defaults.LanguageId
                        Case English
                            MessageBox.Show("Y-Dimension can not be less than 0.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Chinese
                            MessageBox.Show("Y 特点能够不是少于 0。", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Y-Dimension can not be less than 0.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select
                    e.Cancel = True
                End If

            End If

        ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "Thickness" Then

            If IsNumeric(e.FormattedValue) Then

                If CDbl(e.FormattedValue) < 0 Then
                    Select Case Data.Defaults.LanguageId
                        Case English
                            MessageBox.Show("Thickness can not be less than 0.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Chinese
                            MessageBox.Show("厚度能够不是少于 0。", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Thickness can not be less than 0.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

                    e.Cancel = True
                End If

            End If

        ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "MinDropOff" Then

            If IsNumeric(e.FormattedValue) Then
                If CDbl(e.FormattedValue) < 0 Then
                    Select Case Data.Defaults.LanguageId
                        Case English
                            MessageBox.Show("Min Drop Off can not be less than 0.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Chinese
                            MessageBox.Show("Min Drop Off can not be less than 0.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Min Drop Off can not be less than 0.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

                    e.Cancel = True
                End If
            End If

        ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "BridgeWidth" Then

            If IsNumeric(e.FormattedValue) Then
                If CDbl(e.FormattedValue) < 0 Then
                    Select Case Data.Defaults.LanguageId
                        Case English
                            MessageBox.Show("Bridge Width can not be less than 0.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Chinese
                            MessageBox.Show("Bridge Width can not be less than 0.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Bridge Width can not be less than 0.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

                    e.Cancel = True
                End If
            End If

        ElseIf dgMaterials.Columns(e.ColumnIndex).Name.EndsWith("EdgeAllowance") Then

            ' EndsWith matches all five allowance columns: L, R, T, B and Ir. The exact-name
            ' branches above are tested first, so no other column reaches this one.
            If IsNumeric(e.FormattedValue) Then
                If CDbl(e.FormattedValue) < 0 Then
                    Select Case Data.Defaults.LanguageId
                        Case English
                            MessageBox.Show("Edge Allowance can not be less than 0.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Chinese
                            MessageBox.Show("Edge Allowance can not be less than 0.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Edge Allowance can not be less than 0.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

                    e.Cancel = True
                End If
            End If

        ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "ScrapCutDistFromPart" Then

            ' Here non-numeric input is rejected outright, unlike the dimension columns above, so
            ' a blank distance cannot be committed.
            If Not IsNumeric(e.FormattedValue) Then

                Select Case Data.Defaults.LanguageId
                    Case English
                        MessageBox.Show("Distance must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Chinese
                        MessageBox.Show("Distance must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("Distance must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select

                e.Cancel = True
            Else

                ' With Option Strict Off, the formatted text is converted to a number at run time
                ' for this comparison. For example "-0.5" is less than 0 and is rejected.
                If e.FormattedValue < 0 Then

                    Select Case Data.Defaults.LanguageId
                        Case English
                            MessageBox.Show("Distance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Chinese
                            MessageBox.Show("Distance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Distance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

                    e.Cancel = True

                End If
            End If

        ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "Cost" Then

            If Not IsNumeric(e.FormattedValue) Then
                Select Case Data.Defaults.LanguageId
                    Case English
                        MessageBox.Show("Cost must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Chinese
                        MessageBox.Show("Cost must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("Cost must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select

                e.Cancel = True
            Else
                If e.FormattedValue < 0 Then
                    Select Case Data.Defaults.LanguageId
                        Case English
                            MessageBox.Show("Cost can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Chinese
                            MessageBox.Show("Cost can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Cost can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

                    e.Cancel = True

                End If
            End If

        ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "JobsPerCart" Then

            If Not IsNumeric(e.FormattedValue) Then
                Select Case Data.Defaults.LanguageId
                    Case English
                        MessageBox.Show("Jobs per Cart must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Chinese
                        MessageBox.Show("Jobs per Cart must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("Jobs per Cart must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select

                e.Cancel = True
            Else
                If e.FormattedValue < 0 Then
                    Select Case Data.Defaults.LanguageId
                        Case English
                            MessageBox.Show("Jobs per Cart can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Chinese
                            MessageBox.Show("Jobs per Cart can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Jobs per Cart can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

                    e.Cancel = True
                End If
            End If

        ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "OpenCartThreshold" Then

            If Not IsNumeric(e.FormattedValue) Then
                Select Case Data.Defaults.LanguageId
                    Case English
                        MessageBox.Show("Open Cart Threshold must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Chinese
                        MessageBox.Show("Open Cart Threshold must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("Open Cart Threshold must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
                e.Cancel = True
            Else
                If e.FormattedValue < 0 Then
                    Select Case Data.Defaults.LanguageId
                        Case English
                            MessageBox.Show("Open Cart Threshold can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Chinese
                            MessageBox.Show("Open Cart Threshold can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Open Cart Threshold can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

                    e.Cancel = True

                End If
            End If

        ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "Qty" Then

            If Not IsNumeric(e.FormattedValue) Then
                Select Case Data.Defaults.LanguageId
                    Case English
                        MessageBox.Show("Quantity must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Chinese
                        MessageBox.Show("Quantity must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("Quantity must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select

                e.Cancel = True
            Else
                ' Quantity must lie in 0..999 inclusive. For example 999 passes and 1000 shows the
                ' upper-limit message. The load default for a null Qty is 999, the top of this
                ' range.
                If e.FormattedValue < 0 Then
                    Select Case Data.Defaults.LanguageId
                        Case English
                            MessageBox.Show("Quantity can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Chinese
                            MessageBox.Show("Quantity can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Quantity can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

                    e.Cancel = True
                ElseIf e.FormattedValue > 999 Then
                    Select Case Data.Defaults.LanguageId
                        Case English
                            MessageBox.Show("Quantity can not be more than 999.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Chinese
                            MessageBox.Show("Quantity can not be more than 999.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Quantity can not be more than 999.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

                    e.Cancel = True
                End If
            End If

        ElseIf dgMaterials.Columns(e.ColumnIndex).Name = "Priority" Then

            If Not IsNumeric(e.FormattedValue) Then
                Select Case Data.Defaults.LanguageId
                    Case English
                        MessageBox.Show("Priority must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Chinese
                        MessageBox.Show("Priority must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case Else
                        MessageBox.Show("Priority must be numeric.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
                e.Cancel = True
            Else
                If e.FormattedValue < 0 Then
                    Select Case Data.Defaults.LanguageId
                        Case English
                            MessageBox.Show("Priority can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Chinese
                            MessageBox.Show("Priority can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Priority can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

                    e.Cancel = True

                ElseIf e.FormattedValue > 99 Then
                    ' Priority must lie in 0..99 inclusive. For example 100 is rejected here,
                    ' while the load default for a null Priority, 10, is inside the range.
                    Select Case Data.Defaults.LanguageId
                        Case English
                            MessageBox.Show("Priority can not be more than 99.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Chinese
                            MessageBox.Show("Priority can not be more than 99.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Priority can not be more than 99.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select

                    e.Cancel = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking the grid opens the properties form for the selected rows.
    ''' </summary>
    Private Sub dgMaterials_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMaterials.DoubleClick

        Cursor.Current = Cursors.WaitCursor

        EditMaterials()

        Cursor.Current = Cursors.Default

    End Sub


    ''' <summary>
    ''' Context menu entry for the same edit path as the toolbar and double-click.
    ''' </summary>
    Private Sub cmnuMaterial_Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMaterial_Edit.Click

        Cursor.Current = Cursors.WaitCursor

        EditMaterials()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Opens the properties form on the selected grid rows and takes back a row collection of the
    ''' same size. Each returned row x is copied position by position into selected row x and into
    ''' the view row that has the same MaterialId. Then the view is saved through
    ''' Data.SaveMaterials. Only the fields listed below are copied back; Qty, Priority,
    ''' InventoryScrap, UseScrap and AltMatDecreaseQty are not part of this copy.
    ''' </summary>
    Private Sub EditMaterials()

        Dim x As Integer
        Dim frmProps As frmMaterialsProperties
        Dim drs As DataGridViewSelectedRowCollection

        frmProps = New frmMaterialsProperties
        ' With nothing selected, the current row is selected, so the form always receives at least
        ' the row the user is on.
        If dgMaterials.SelectedRows.Count = 0 Then dgMaterials.CurrentRow.Selected = True
        ' ShowMe blocks until the properties form closes and returns the rows it edited.
        drs = frmProps.ShowMe(dgMaterials.SelectedRows)

        ' A "D" in the first returned row's TranId skips the copy-back and the save, leaving grid
        ' and view as they were. LoadDgMaterials sets every row to "Z", so an unchanged row takes
        ' the copy path.
        If drs(0).Cells("TranId").Value <> "D" Then

            ' Selected row x and returned row x are assumed to be the same material. The view
            ' lookup below uses the returned row's MaterialId, so the view update does not depend
            ' on selection order.
            For x = 0 To drs.Count - 1
                dgMaterials.SelectedRows(x).Cells("MatDesc").Value = drs(x).Cells("MatDesc").Value
                dgMaterials.SelectedRows(x).Cells("MatCode").Value = drs(x).Cells("MatCode").Value
                dgMaterials.SelectedRows(x).Cells("Thickness").Value = CDbl(drs(x).Cells("Thickness").Value)
                dgMaterials.SelectedRows(x).Cells("MinDropOff").Value = CDbl(drs(x).Cells("MinDropOff").Value)
                dgMaterials.SelectedRows(x).Cells("XDim").Value = CDbl(drs(x).Cells("XDim").Value)
                dgMaterials.SelectedRows(x).Cells("YDim").Value = CDbl(drs(x).Cells("YDim").Value)
                dgMaterials.SelectedRows(x).Cells("BridgeWidth").Value = CDbl(drs(x).Cells("BridgeWidth").Value)
                dgMaterials.SelectedRows(x).Cells("LEdgeAllowance").Value = CDbl(drs(x).Cells("LEdgeAllowance").Value)
                dgMaterials.SelectedRows(x).Cells("REdgeAllowance").Value = CDbl(drs(x).Cells("REdgeAllowance").Value)
                dgMaterials.SelectedRows(x).Cells("TEdgeAllowance").Value = CDbl(drs(x).Cells("TEdgeAllowance").Value)
                dgMaterials.SelectedRows(x).Cells("BEdgeAllowance").Value = CDbl(drs(x).Cells("BEdgeAllowance").Value)
                dgMaterials.SelectedRows(x).Cells("IrEdgeAllowance").Value = CDbl(drs(x).Cells("IrEdgeAllowance").Value)
                dgMaterials.SelectedRows(x).Cells("Rotation").Value = drs(x).Cells("Rotation").Value
                dgMaterials.SelectedRows(x).Cells("CutScrap").Value = drs(x).Cells("CutScrap").Value
                dgMaterials.SelectedRows(x).Cells("MaterialHandlingCode").Value = drs(x).Cells("MaterialHandlingCode").Value
                dgMaterials.SelectedRows(x).Cells("Attribute1").Value = drs(x).Cells("Attribute1").Value
                dgMaterials.SelectedRows(x).Cells("Attribute2").Value = drs(x).Cells("Attribute2").Value
                dgMaterials.SelectedRows(x).Cells("Attribute3").Value = drs(x).Cells("Attribute3").Value
                dgMaterials.SelectedRows(x).Cells("Attribute4").Value = drs(x).Cells("Attribute4").Value
                dgMaterials.SelectedRows(x).Cells("Attribute5").Value = drs(x).Cells("Attribute5").Value
                dgMaterials.SelectedRows(x).Cells("Cost").Value = drs(x).Cells("Cost").Value
                dgMaterials.SelectedRows(x).Cells("JobsPerCart").Value = drs(x).Cells("JobsPerCart").Value
                dgMaterials.SelectedRows(x).Cells("OpenCartThreshold").Value = drs(x).Cells("OpenCartThreshold").Value

                ' Filters the shared view down to the edited material. The filter is cleared once,
                ' after the loop, before saving.
                Data.dvMaterials.RowFilter = "MaterialId = " & drs(x).Cells("MaterialId").Value
                If Data.dvMaterials.Count > 0 Then
                    Data.dvMaterials(0).Item("MatDesc") = drs(x).Cells("MatDesc").Value
                    Data.dvMaterials(0).Item("MatCode") = drs(x).Cells("MatCode").Value
                    Data.dvMaterials(0).Item("Thickness") = drs(x).Cells("Thickness").Value
                    Data.dvMaterials(0).Item("MinDropOff") = drs(x).Cells("MinDropOff").Value
                    Data.dvMaterials(0).Item("XDim") = drs(x).Cells("XDim").Value
                    Data.dvMaterials(0).Item("YDim") = drs(x).Cells("YDim").Value
                    Data.dvMaterials(0).Item("BridgeWidth") = drs(x).Cells("BridgeWidth").Value
                    Data.dvMaterials(0).Item("LEdgeAllowance") = drs(x).Cells("LEdgeAllowance").Value
                    Data.dvMaterials(0).Item("REdgeAllowance") = drs(x).Cells("REdgeAllowance").Value
                    Data.dvMaterials(0).Item("TEdgeAllowance") = drs(x).Cells("TEdgeAllowance").Value
                    Data.dvMaterials(0).Item("BEdgeAllowance") = drs(x).Cells("BEdgeAllowance").Value
                    Data.dvMaterials(0).Item("IrEdgeAllowance") = drs(x).Cells("IrEdgeAllowance").Value
                    Data.dvMaterials(0).Item("Rotation") = drs(x).Cells("Rotation").Value
                    Data.dvMaterials(0).Item("CutScrap") = drs(x).Cells("CutScrap").Value
                    Data.dvMaterials(0).Item("MaterialHandlingCode") = drs(x).Cells("MaterialHandlingCode").Value
                    Data.dvMaterials(0).Item("Attribute1") = drs(x).Cells("Attribute1").Value
                    Data.dvMaterials(0).Item("Attribute2") = drs(x).Cells("Attribute2").Value
                    Data.dvMaterials(0).Item("Attribute3") = drs(x).Cells("Attribute3").Value
                    Data.dvMaterials(0).Item("Attribute4") = drs(x).Cells("Attribute4").Value
                    Data.dvMaterials(0).Item("Attribute5") = drs(x).Cells("Attribute5").Value
                    Data.dvMaterials(0).Item("Cost") = drs(x).Cells("Cost").Value
                    Data.dvMaterials(0).Item("JobsPerCart") = drs(x).Cells("JobsPerCart").Value
                    Data.dvMaterials(0).Item("OpenCartThreshold") = drs(x).Cells("OpenCartThreshold").Value
                End If
            Next
            ' The filter is cleared before saving, so Data.SaveMaterials sees the full view.
            Data.dvMaterials.RowFilter = ""
            ' The edits are persisted here. Unlike cell edits in the grid, this path does not wait
            ' for the OK button.
            Data.SaveMaterials()
            dgMaterials.Refresh()
            Data.dvMaterials.RowFilter = ""
        End If

        ' Duplicates are re-marked because the edit may have changed a code or description. The
        ' catch clears the filter if marking fails.
        Try
            HighlightDuplicates()
        Catch ex As Exception
            Data.dvMaterials.RowFilter = ""
        End Try

        ' The properties form is disposed only after its returned rows have been read, since drs
        ' comes from that form.
        frmProps.Dispose()

    End Sub

    ''' <summary>
    ''' Handles the Delete key after confirmation. DeleteMaterials(True) removes view rows but not
    ''' grid rows. If it returns True, the key goes on to the grid's own delete handling. If it
    ''' returns False (an in-use material, or an error), the key is suppressed and the grid is
    ''' rebuilt from the view. Any rows that were deleted then disappear, and in-use rows stay.
    ''' </summary>
    Private Sub dgMaterials_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgMaterials.KeyDown

        Cursor.Current = Cursors.WaitCursor

        ' Other keys fall through untouched, apart from the wait cursor being set and reset.
        If e.KeyValue = Keys.Delete Then

            Select Case Data.Defaults.LanguageId
                Case English
                    If MessageBox.Show("Are you sure you want to delete the selected material(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                        If Not DeleteMaterials(True) Then
                            e.SuppressKeyPress = True
                            LoadDgMaterials()
                        End If
                    Else
                        ' Answering No suppresses the key, so the grid does not delete anything.
                        e.SuppressKeyPress = True
                    End If

                Case Chinese
                    If MessageBox.Show("你肯定你想删除被选择的材料吗？", MSGBOX_CAPTION, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                        If Not DeleteMaterials(True) Then
                            e.SuppressKeyPress = True
                            LoadDgMaterials()
                        End If
                    Else
                        e.SuppressKeyPress = True
                    End If

                Case Else
                    If MessageBox.Show("Are you sure you want to delete the selected material(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                        If Not DeleteMaterials(True) Then
                            e.SuppressKeyPress = True
                            LoadDgMaterials()
                        End If
                    Else
                        e.SuppressKeyPress = True
                    End If
            End Select
        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Toolbar delete. DeleteMaterials(False) removes the grid rows itself, so no reload is needed
    ''' afterwards.
    ''' </summary>
    Private Sub tsbDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDelete.Click

        Cursor.Current = Cursors.WaitCursor

        Select Case Data.Defaults.LanguageId
            Case English
                If MessageBox.Show("Are you sure you want to delete the selected material(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    ' Selects the current row when nothing is selected, so a single click without
                    ' an explicit selection still deletes that row. The IsNot Nothing test skips
                    ' this on an empty grid.
                    If dgMaterials.SelectedRows.Count = 0 AndAlso dgMaterials.CurrentRow IsNot Nothing Then dgMaterials.CurrentRow.Selected = True
                    DeleteMaterials(False)
                End If

            Case Chinese
                If MessageBox.Show("你肯定你想删除被选择的材料吗？", MSGBOX_CAPTION, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    If dgMaterials.SelectedRows.Count = 0 AndAlso dgMaterials.CurrentRow IsNot Nothing Then dgMaterials.CurrentRow.Selected = True
                    DeleteMaterials(False)
                End If

            Case Else
                If MessageBox.Show("Are you sure you want to delete the selected material(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    If dgMaterials.SelectedRows.Count = 0 AndAlso dgMaterials.CurrentRow IsNot Nothing Then dgMaterials.CurrentRow.Selected = True
                    DeleteMaterials(False)
                End If

        End Select

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Context menu delete, the same flow as the toolbar button.
    ''' </summary>
    Private Sub cmnuMaterial_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMaterial_Delete.Click

        Cursor.Current = Cursors.WaitCursor

        Select Case Data.Defaults.LanguageId
            Case English
                If MessageBox.Show("Are you sure you want to delete the selected material(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    If dgMaterials.SelectedRows.Count = 0 AndAlso dgMaterials.CurrentRow IsNot Nothing Then dgMaterials.CurrentRow.Selected = True
                    DeleteMaterials(False)
                End If

            Case Chinese
                If MessageBox.Show("你肯定你想删除被选择的材料吗？", MSGBOX_CAPTION, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    If dgMaterials.SelectedRows.Count = 0 AndAlso dgMaterials.CurrentRow IsNot Nothing Then dgMaterials.CurrentRow.Selected = True
                    DeleteMaterials(False)
                End If

            Case Else
                If MessageBox.Show("Are you sure you want to delete the selected material(s)?", MSGBOX_CAPTION, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    If dgMaterials.SelectedRows.Count = 0 AndAlso dgMaterials.CurrentRow IsNot Nothing Then dgMaterials.CurrentRow.Selected = True
                    DeleteMaterials(False)
                End If
        End Select

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Deletes each selected material unless a part record refers to it, and collects the names of
    ''' those that are kept. Unsaved rows (null MaterialId) are matched to the view and the parts by
    ''' description; saved rows are matched by id. Returns True when nothing was blocked. It returns
    ''' False when any material is in use, and also when the grid is empty or an exception was
    ''' reported, since the function's result is then never assigned. Deleted view rows are only
    ''' marked; they are persisted when the view is next saved.
    ''' </summary>
    Private Function DeleteMaterials(ByVal bFromKeyDown As Boolean) As Boolean

        Dim i As Integer
        Dim strMaterials As String

        strMaterials = ""
        Try
            With dgMaterials

                If .RowCount > 0 Then

                    ' Makes sure at least the current row is in the selection before iterating it.
                    If .SelectedRows.Count = 0 Then dgMaterials.CurrentRow.Selected = True

                    ' Walks the selection from the end. Removing a grid row shrinks SelectedRows,
                    ' so going backwards keeps the indices still to be visited valid.
                    For i = .SelectedRows.Count - 1 To 0 Step -1
                        'If this cell is empty then its a brand new material.  Not saved to database yet.
                        If IsDBNull(.Item("MaterialId", .SelectedRows.Item(i).Index).Value) Then
                            ' A new material has no id yet, so its description is the only key
                            ' linking it to the view and to part records.
                            Dim strMatDesc As String = .Item("MatDesc", .SelectedRows.Item(i).Index).Value
                            ' Single quotes are doubled for the filter syntax. For example Bob's
                            ' Oak becomes 'Bob''s Oak'. Without this, a description containing a
                            ' quote would break the expression.
                            Data.dvMaterials.RowFilter = "MatDesc = '" & Replace(strMatDesc, "'", "''") & "'"
                            If Data.dvMaterials.Count > 0 Then
                                'Is this material being used in a part?
                                Data.dvPartRecords.RowFilter = "PartMaterial = '" & Replace(strMatDesc, "'", "''") & "'"
                                ' A matching part record blocks the delete. The description is
                                ' added to the list shown to the user at the end.
                                If Data.dvPartRecords.Count > 0 Then
                                    strMaterials &= vbNewLine & Data.dvMaterials(0).Item("MatDesc")
                                Else
                                    ' Marks the view row deleted; it then drops out of the
                                    ' filtered view.
                                    Data.dvMaterials(0).Delete()
                                    ' The grid row is removed only when the toolbar or menu
                                    ' called. From the Delete key, the grid's own key handling
                                    ' removes it.
                                    If Not bFromKeyDown Then .Rows.RemoveAt(.SelectedRows.Item(i).Index)
                                End If
                            End If

                        Else
                            'This material already has a materialid and has been saved to database
                            Dim nMatId As Integer = CInt(.Item("MaterialId", .SelectedRows.Item(i).Index).Value)
                            ' Saved materials are matched by id, both in the view and in the part
                            ' records, which is more exact than matching by description.
                            Data.dvMaterials.RowFilter = "MaterialId = " & nMatId
                            If Data.dvMaterials.Count > 0 Then
                                Data.dvPartRecords.RowFilter = "MaterialId = " & nMatId
                                If Data.dvPartRecords.Count > 0 Then
                                    strMaterials &= vbNewLine & Data.dvMaterials(0).Item("MatDesc")
                                Else
                                    Data.dvMaterials(0).Delete()
                                    If Not bFromKeyDown Then .Rows.RemoveAt(.SelectedRows.Item(i).Index)
                                End If
                            End If
                        End If
                    Next i
                    ' Restores the unfiltered material view for HighlightDuplicates and later
                    ' lookups.
                    Data.dvMaterials.RowFilter = ""
                    ' Resets the part view to the first job's parts, replacing the material
                    ' filters set in the loop. The JobGUID is wrapped in quotes as a string
                    ' literal.
                    If Data.dvJobRecords.Count > 0 Then
                        Data.dvPartRecords.RowFilter = "JobGUID = '" & Data.dvJobRecords(0).Item("JobGUID") & "'"
                    End If

                    ' Marks duplicates again after the deletions. The catch clears the filter if
                    ' marking fails.
                    Try
                        HighlightDuplicates()
                    Catch ex As Exception
                        Data.dvMaterials.RowFilter = ""
                    End Try

                    ' Lists every blocked material on its own line in one message, then returns
                    ' False so the Delete key handler reloads the grid.
                    If strMaterials <> "" Then
                        MessageBox.Show("The following material(s) are used in existing jobs; therefore, can not be deleted:" & strMaterials, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        DeleteMaterials = False
                    Else
                        DeleteMaterials = True
                    End If

                End If

            End With
        Catch ex As Exception
            ' Any failure is passed to ErrorWrapper together with this method's name, and the
            ' function returns its default, False.
            ErrorWrapper(ex.Message, ex.GetBaseException().ToString(), ex.ToString(), System.Reflection.MethodBase.GetCurrentMethod().Name, "", "")
        End Try

    End Function

    ''' <summary>
    ''' Checks the current cell's value, for the dimension, drop-off, bridge and edge columns only.
    ''' It then writes that one value into the view row with the same MaterialId and persists
    ''' through Data.SaveMaterials. A negative value shows a message and exits before anything is
    ''' written or saved. The changes flag is cleared first, even when the method then exits early.
    ''' </summary>
    Private Sub SaveMaterials()

        With dgMaterials

            ' Cleared before validation, so a rejected value still leaves the flag False.
            bChangesMade = False

            ' The negative check here converts the value with CInt, not CDbl as CellValidating
            ' does, so the value is rounded to a whole number before the comparison.
            If dgMaterials.Columns(.CurrentCell.ColumnIndex).Name = "XDim" Then

                If IsNumeric(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) Then

                    If CInt(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) < 0 Then
                        Select Case Data.Defaults.LanguageId
                            Case English
                                MessageBox.Show("X-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Chinese
                                MessageBox.Show("X 特点能够不是少于 0。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                MessageBox.Show("X-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select

                        Exit Sub
                    End If
                End If

            ElseIf dgMaterials.Columns(.CurrentCell.ColumnIndex).Name = "YDim" Then

                If IsNumeric(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) Then

                    If CInt(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) < 0 Then
                        Select Case Data.Defaults.LanguageId
                            Case English
                                MessageBox.Show("Y-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Chinese
                                MessageBox.Show("Y 特点能够不是少于 0。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                MessageBox.Show("Y-Dimension can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select

                        Exit Sub
                    End If
                End If

            ElseIf dgMaterials.Columns(.CurrentCell.ColumnIndex).Name = "Thickness" Then

                If IsNumeric(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) Then

                    If CInt(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) < 0 Then

                        Select Case Data.Defaults.LanguageId
                            Case English
                                MessageBox.Show("Thickness can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Chinese
                                MessageBox.Show("厚度能够不是少于 0。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                MessageBox.Show("Thickness can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select


                        Exit Sub
                    End If
                End If

            ElseIf dgMaterials.Columns(.CurrentCell.ColumnIndex).Name = "MinDropOff" Then

                If IsNumeric(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) Then

                    If CInt(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) < 0 Then
                        Select Case Data.Defaults.LanguageId
                            Case English
                                MessageBox.Show("Min Drop Off can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Chinese
                                MessageBox.Show("Min Drop Off can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                MessageBox.Show("Min Drop Off can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select


                        Exit Sub
                    End If
                End If

            ElseIf dgMaterials.Columns(.CurrentCell.ColumnIndex).Name = "BridgeWidth" Then

                If IsNumeric(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) Then

                    If CInt(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) < 0 Then
                        Select Case Data.Defaults.LanguageId
                            Case English
                                MessageBox.Show("Bridge Width can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Chinese
                                MessageBox.Show("Bridge Width can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                MessageBox.Show("Bridge Width can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select
                        Exit Sub
                    End If
                End If

            ElseIf dgMaterials.Columns(.CurrentCell.ColumnIndex).Name = "LEdgeAllowance" Then

                If IsNumeric(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) Then

                    If CInt(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) < 0 Then
                        Select Case Data.Defaults.LanguageId
                            Case English
                                MessageBox.Show("Left Edge Allowance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Chinese
                                MessageBox.Show("Left Edge Allowance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                MessageBox.Show("Left Edge Allowance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select

                        Exit Sub
                    End If
                End If

            ElseIf dgMaterials.Columns(.CurrentCell.ColumnIndex).Name = "REdgeAllowance" Then
                If IsNumeric(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) Then

                    If CInt(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) < 0 Then

                        Select Case Data.Defaults.LanguageId
                            Case English
                                MessageBox.Show("Right Edge Allowance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Chinese
                                MessageBox.Show("Right Edge Allowance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                MessageBox.Show("Right Edge Allowance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select

                        Exit Sub
                    End If
                End If

            ElseIf dgMaterials.Columns(.CurrentCell.ColumnIndex).Name = "TEdgeAllowance" Then

                If IsNumeric(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) Then

                    If CInt(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) < 0 Then

                        Select Case Data.Defaults.LanguageId
                            Case English
                                MessageBox.Show("Top Edge Allowance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Chinese
                                MessageBox.Show("Top Edge Allowance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                MessageBox.Show("Top Edge Allowance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select

                        Exit Sub
                    End If
                End If
            ElseIf dgMaterials.Columns(.CurrentCell.ColumnIndex).Name = "BEdgeAllowance" Then
                If IsNumeric(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) Then

                    If CInt(.Item(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex).Value) < 0 Then
                        Select Case Data.Defaults.LanguageId
                            Case English
                                MessageBox.Show("Bottom Edge Allowance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Chinese
                                MessageBox.Show("Bottom Edge Allowance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Case Else
                                MessageBox.Show("Bottom Edge Allowance can not be less than 0.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Select

                        Exit Sub
                    End If
                End If
            End If

            ' Uses the current row's MaterialId. A DBNull id makes the expression "MaterialId = "
            ' with no value.
            Data.dvMaterials.RowFilter = "MaterialId = " & .Item("MaterialId", .CurrentRow.Index).Value
            If Data.dvMaterials.Count > 0 Then
                ' Writes into the view column named like the grid column, which relies on the
                ' names set in FormatDgMaterials.
                Data.dvMaterials(0).Item(.Columns(.CurrentCell.ColumnIndex).Name) = .CurrentCell.Value
            End If
            Data.dvMaterials.RowFilter = ""
            ' Persists immediately after clearing the filter, so the whole view is saved.
            Data.SaveMaterials()
        End With

    End Sub


    ''' <summary>
    ''' Context menu entry for adding a material.
    ''' </summary>
    Private Sub cmnuMaterial_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMaterial_New.Click

        Cursor.Current = Cursors.WaitCursor

        NewMaterial()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Toolbar entry for adding a material.
    ''' </summary>
    Private Sub tsbNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNew.Click

        Cursor.Current = Cursors.WaitCursor

        NewMaterial()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Shows the properties form with no rows, then reloads the grid from Data.dvMaterials, so any
    ''' material the form added to the view appears in sorted position. Duplicates are marked again
    ''' afterwards.
    ''' </summary>
    Private Sub NewMaterial()

        Dim frmProps As frmMaterialsProperties

        frmProps = New frmMaterialsProperties
        ' The overload with no arguments opens the form empty for a new material; it returns only
        ' after the form closes.
        frmProps.ShowMe()
        ' The grid is rebuilt instead of updated in place, so grid and view indices line up again.
        LoadDgMaterials()

        Try
            HighlightDuplicates()
        Catch ex As Exception
            Data.dvMaterials.RowFilter = ""
        End Try
        frmProps.Dispose()

    End Sub

    ''' <summary>
    ''' Toolbar entry for copying the current material.
    ''' </summary>
    Private Sub tsbCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCopy.Click
        Cursor.Current = Cursors.WaitCursor

        CopyMaterial()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Copies the current material through the properties form, passing its description and
    ''' MaterialId. When the material has scrap records, the user is first asked whether the scrap
    ''' should be copied too, and that answer is passed as the last argument. Nothing happens on an
    ''' empty grid.
    ''' </summary>
    Private Sub CopyMaterial()

        Dim frmProps As frmMaterialsProperties

        ' Guards against an empty grid, where CurrentRow has nothing to point at.
        If dgMaterials.RowCount > 0 Then

            frmProps = New frmMaterialsProperties

            ' Leaves dvScraps filtered to the source material; its Count tells whether any scrap
            ' exists.
            Data.dvScraps.RowFilter = "MaterialId = " & dgMaterials.Item("MaterialId", dgMaterials.CurrentRow.Index).Value
            If Data.dvScraps.Count > 0 Then
                Select Case Data.Defaults.LanguageId
                    Case English
                        ' Column index 0 is MatDesc because FormatDgMaterials adds it first.
                        ' Reordering the columns would change which value appears in this message
                        ' and is passed to ShowMe.
                        If MessageBox.Show(dgMaterials.Item(0, dgMaterials.CurrentRow.Index).Value & " has scrap." & vbNewLine & vbNewLine & "Do you want to copy the scrap also?", MSGBOX_CAPTION, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            frmProps.ShowMe(dgMaterials.Item(0, dgMaterials.CurrentRow.Index).Value, dgMaterials.Item("MaterialId", dgMaterials.CurrentRow.Index).Value, True)
                        Else
                            frmProps.ShowMe(dgMaterials.Item(0, dgMaterials.CurrentRow.Index).Value, dgMaterials.Item("MaterialId", dgMaterials.CurrentRow.Index).Value, False)
                        End If
                    Case Chinese
                        If MessageBox.Show(dgMaterials.Item(0, dgMaterials.CurrentRow.Index).Value & " 有碎片。" & vbNewLine & vbNewLine & "你想也复制文章吗？", MSGBOX_CAPTION, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            frmProps.ShowMe(dgMaterials.Item(0, dgMaterials.CurrentRow.Index).Value, dgMaterials.Item("MaterialId", dgMaterials.CurrentRow.Index).Value, True)
                        Else
                            frmProps.ShowMe(dgMaterials.Item(0, dgMaterials.CurrentRow.Index).Value, dgMaterials.Item("MaterialId", dgMaterials.CurrentRow.Index).Value, False)
                        End If
                    Case Else
                        If MessageBox.Show(dgMaterials.Item(0, dgMaterials.CurrentRow.Index).Value & " has scrap." & vbNewLine & vbNewLine & "Do you want to copy the scrap also?", MSGBOX_CAPTION, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            frmProps.ShowMe(dgMaterials.Item(0, dgMaterials.CurrentRow.Index).Value, dgMaterials.Item("MaterialId", dgMaterials.CurrentRow.Index).Value, True)
                        Else
                            frmProps.ShowMe(dgMaterials.Item(0, dgMaterials.CurrentRow.Index).Value, dgMaterials.Item("MaterialId", dgMaterials.CurrentRow.Index).Value, False)
                        End If
                End Select
            Else
                ' Without scrap there is nothing to ask, so the copy never includes scrap.
                frmProps.ShowMe(dgMaterials.Item(0, dgMaterials.CurrentRow.Index).Value, dgMaterials.Item("MaterialId", dgMaterials.CurrentRow.Index).Value, False)
            End If

            ' Reloads so the new copy appears in the grid. Unlike NewMaterial, duplicate marking
            ' is not run again here.
            LoadDgMaterials()
            frmProps.Dispose()

        End If

    End Sub

    Private Sub cmnuMaterial_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuMaterial_Copy.Click

        Cursor.Current = Cursors.WaitCursor

        CopyMaterial()

        Cursor.Current = Cursors.Default

    End Sub
#End Region

#Region "Menu & Toolbar"
    ''' <summary>
    ''' Opens the automatic G-code scan form modally and disposes it once closed.
    ''' </summary>
    Private Sub mnuTools_GCodeScanAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools_GCodeScanAuto.Click

        Dim frmAutoScan As frmGCodeScan_Auto

        frmAutoScan = New frmGCodeScan_Auto
        frmAutoScan.ShowDialog()
        frmAutoScan.Dispose()

    End Sub

    ''' <summary>
    ''' Shows the About box modally and disposes it when it closes.
    ''' </summary>
    Private Sub mnuHelp_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp_About.Click

        Dim frmAbout As frmAbout

        frmAbout = New frmAbout
        frmAbout.ShowDialog()
        frmAbout.Dispose()

    End Sub

    ''' <summary>
    ''' Closes the window without saving. Edits already in Data.dvMaterials stay in memory.
    ''' </summary>
    Private Sub mnuFile_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_Close.Click


        Me.Close()

    End Sub

    ''' <summary>
    ''' Clears the stored current-archive-date setting. After a Yes, it closes the database
    ''' connection and ends the whole application with the End statement.
    ''' </summary>
    Private Sub mnuTools_ForceDatabaseCompression_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools_ForceDatabaseCompression.Click

        'Compacting database will invalidate old archived jobs, so we need to either archive or delete the old jobs prior to compacting

        Dim dgRes As MsgBoxResult

        ' Clears the setting before the user answers, so it is blank even if the user then chooses
        ' No.
        SaveSetting("Mac2Code", "AutoArchive", "CurrentArchiveDate", "")

        ' MessageBox returns a DialogResult that is stored in a MsgBoxResult variable. Both enums
        ' give Yes the value 6, so the comparison below works.
        Select Case Data.Defaults.LanguageId
            Case English
                dgRes = MessageBox.Show("Automation will need to shutdown to compress the database." & vbNewLine & vbNewLine & "Do you want to continue?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Case Chinese
                dgRes = MessageBox.Show("Automation will need to shutdown to compress the database." & vbNewLine & vbNewLine & "Do you want to continue?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Case Else
                dgRes = MessageBox.Show("Automation will need to shutdown to compress the database." & vbNewLine & vbNewLine & "Do you want to continue?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End Select

        If dgRes = MsgBoxResult.Yes Then

            ' After CloseConn, End stops the process at once. Neither the remaining lines nor any
            ' form-closing handlers run.
            Cursor.Current = Cursors.WaitCursor

            'Need to disconnect from database so that we can successfully force compression

            Data.CloseConn()

            End

            Cursor.Current = Cursors.Default

        End If


    End Sub

    ''' <summary>
    ''' Overwrites the working startup drawing with the copy kept under the bin folder. Any failure,
    ''' such as a missing source file or a locked target, is caught and reported with a message
    ''' instead of an error.
    ''' </summary>
    Private Sub mnuTools_RestoreStartupDrawing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools_RestoreStartupDrawing.Click

        Try
            ' The True argument allows overwriting an existing target file.
            My.Computer.FileSystem.CopyFile("C:\Router-SELTEVIA\Automation\bin\startup.dwg", "C:\Router-SELTEVIA\Automation\startup.dwg", True)
            Select Case Data.Defaults.LanguageId
                Case English
                    MessageBox.Show("Startup.dwg restored.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Chinese
                    MessageBox.Show("Startup.dwg restored.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("Startup.dwg restored.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        Catch ex As Exception
            ' Any exception from the copy lands here, including the source file not being found.
            Select Case Data.Defaults.LanguageId
                Case English
                    MessageBox.Show("Restore of Startup.dwg failed.  Please contact Technical Support for further assistance.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case Chinese
                    MessageBox.Show("Restore of Startup.dwg failed.  Please contact Technical Support for further assistance.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case Else
                    MessageBox.Show("Restore of Startup.dwg failed.  Please contact Technical Support for further assistance.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Select
        End Try


    End Sub


    Private Sub mnuTools_CreateNewKnowledgeDrawing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools_CreateNewKnowledgeDrawing.Click
        Cursor.Current = Cursors.WaitCursor

        Cursor.Current = Cursors.WaitCursor
    End Sub


    ''' <summary>
    ''' Persists the whole material view, asks newFrmMain to reload its material list so it sees the
    ''' changes, then closes.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        ' Saves before the main form reloads, so it reads the stored data.
        Data.SaveMaterials()
        newFrmMain.LoadMaterials()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without calling Data.SaveMaterials. Changes that CellValidated already wrote into the
    ''' view, or that EditMaterials already saved, are not rolled back.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Private Sub tsbImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Writes the whole materials table to XML plus a separate schema file next to the chosen path.
    ''' It packs both into the chosen .mtl archive, deletes the two temporary files and opens the
    ''' folder. The import handler reverses this: it extracts entries 0 and 1 and reads the schema
    ''' before the data.
    ''' </summary>
    Private Sub tsddbExport_AllMaterials_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsddbExport_AllMaterials.Click
        'Export all materials

        Dim strLocalXMLFile, strLocalXSCFile As String

        ' Each opening of the dialog resets the filter, start folder and file name, so settings
        ' from an earlier use carry over only if set again here.
        With SaveFileDialog1

            .Filter = "Automation Suite Material File (*.mtl)|*.mtl| All Files (*.*)|*.*"
            .InitialDirectory = "C:\Router-SELTEVIA\Automation"
            .FileName = ""

            If .ShowDialog() = DialogResult.OK Then

                ' For example C:\Data\oak.mtl gives C:\Data\oak.XML and C:\Data\oak.XSC. These are
                ' the base names the import handler later looks for.
                strLocalXMLFile = System.IO.Path.ChangeExtension(SaveFileDialog1.FileName, "XML")
                strLocalXSCFile = System.IO.Path.ChangeExtension(SaveFileDialog1.FileName, "XSC")

                ' Writes the view's underlying table, so every current row is exported whatever
                ' the view's filter or sort.
                Data.dvMaterials.Table.WriteXml(strLocalXMLFile)
                Data.dvMaterials.Table.WriteXmlSchema(strLocalXSCFile)

                ' The archive is created at the path the user chose. Both temporary files are
                ' added before Close is called.
                zipFile = New ZipFile(.FileName, True, True)

                zipFile.Add(strLocalXMLFile, True)
                zipFile.Add(strLocalXSCFile, True)

                zipFile.Close()

                ' The loose XML and schema files are deleted once they are inside the archive.
                My.Computer.FileSystem.DeleteFile(strLocalXMLFile)
                My.Computer.FileSystem.DeleteFile(strLocalXSCFile)

                MsgBox(SaveFileDialog1.FileName & " has been created. The folder where this file has been created will open when this window closes.", MsgBoxStyle.OkOnly, "Materials Export")

                ' Process.Start on a directory path opens it in the shell's file browser.
                Process.Start(System.IO.Path.GetDirectoryName(.FileName))

            End If

        End With

    End Sub

    Private Sub tsddbExport_SelectedMaterials_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim dvSelected As DataView
        Dim x, nIndex As Integer
        Dim nMaterialIds() As Integer
        Dim strFileParts() As String

        With SaveFileDialog1

            .DefaultExt = "mtrl"
            .InitialDirectory = "C:\Router-SELTEVIA\Automation"
            .FileName = ""

            If .ShowDialog() = DialogResult.OK Then

                strFileParts = Utilities.GetPartNameFromPath(SaveFileDialog1.FileName).Split("."c)

                ReDim nMaterialIds(dgMaterials.SelectedRows.Count - 1)
                For x = 0 To dgMaterials.SelectedRows.Count - 1
                    nMaterialIds(x) = CInt(dgMaterials.SelectedRows(x).Cells("MaterialId").Value)
                Next

                Array.Sort(nMaterialIds)
                Array.Reverse(nMaterialIds)

                dvSelected = New DataView
                dvSelected.Table = Data.dvMaterials.ToTable()
                dvSelected.Sort = "MaterialId DESC"

                nIndex = nMaterialIds.Length - 1
                For x = dvSelected.Count - 1 To 0 Step -1
                    If nIndex >= 0 Then
                        If dvSelected(x).Item("MaterialId") = nMaterialIds(nIndex) Then
                            nIndex = nIndex - 1
                        Else
                            dvSelected(x).Delete()
                        End If
                    Else
                        dvSelected(x).Delete()
                    End If
                Next

                dvSelected.Table.WriteXml(strFileParts(0) & ".xml")
                dvSelected.Table.WriteXmlSchema(strFileParts(0) & ".xsc")

                zipFile = New ZipFile(.FileName, True, True)
                zipFile.Add(strFileParts(0) & ".xml", True)
                zipFile.Add(strFileParts(0) & ".xsc", True)
                zipFile.Close()

                My.Computer.FileSystem.DeleteFile(.FileName.Substring(0, .FileName.Length - 4) & "xml")
                My.Computer.FileSystem.DeleteFile(.FileName.Substring(0, .FileName.Length - 4) & "xsc")

            End If

        End With

    End Sub

    ''' <summary>
    ''' After confirmation, deletes every scrap record for every material and saves the scrap data.
    ''' </summary>
    Private Sub tsbDeleteAllScrap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteAllScrap.Click
        'Delete all scraps for all materials.
        Dim nResult As Integer

        nResult = MessageBox.Show("Are you sure you want to delete scrap for all materials?", MSGBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If nResult = Windows.Forms.DialogResult.Yes Then

            Cursor.Current = Cursors.WaitCursor

            ' Clears any filter left by CopyMaterial, so the loop reaches every scrap row.
            Data.dvScraps.RowFilter = ""

            ' Deletes from the end. A deleted row leaves the view, which would shift the later
            ' indices. With 3 rows, indexes 2, 1 and 0 are deleted in that order.
            For n As Integer = Data.dvScraps.Count - 1 To 0 Step -1

                Data.dvScraps.Item(n).Delete()

            Next

            ' Persists the deletions; until this call they are only marked in memory.
            Data.SaveScrap()

            Cursor.Current = Cursors.Default
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Imports an archive made by the export handler. It extracts the data and schema files beside
    ''' the archive and reads the schema first, so the loaded table has typed columns, then the
    ''' rows. It deletes the extracted files and adds only rows whose code and description are both
    ''' new. This handler does not call Data.SaveMaterials before closing the window.
    ''' </summary>
    Private Sub ImportFromAutomationFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportFromAutomationFileToolStripMenuItem.Click

        ' A fresh table takes its structure from the imported schema, not from the live materials
        ' table.
        Dim dt As New DataTable
        Dim strXMLFileName As String = ""
        Dim strExtractLocation As String
        Dim strXSCFileName As String
        Dim row As DataRow
        Dim xmlSettings As System.Xml.XmlReaderSettings

        With OpenFileDialog1

            .Filter = "Automation Suite Material File (*.mtl)|*.mtl| All Files (*.*)|*.*"
            .InitialDirectory = "C:\Router-SELTEVIA\Automation"
            .FileName = ""

            If .ShowDialog() = DialogResult.OK Then

                ' Opens the chosen archive; the first two entries are taken to be the data file
                ' and the schema file.
                zipFile = New rcZip.ZipFile(.FileName, False, True)
                strExtractLocation = System.IO.Path.GetDirectoryName(.FileName)
                ' Entries are extracted by position, 0 and then 1, into the archive's own folder,
                ' where the lines below look for them.
                zipFile.Extract(0, strExtractLocation, False)
                zipFile.Extract(1, strExtractLocation, False)
                zipFile.Close()

                ' The extracted names are derived from the archive name, for example oak.mtl gives
                ' oak.xml and oak.xsc. That matches what the export handler writes.
                strXMLFileName = System.IO.Path.ChangeExtension(.FileName, "xml")
                strXSCFileName = System.IO.Path.ChangeExtension(strXMLFileName, "xsc")

                ' The reader settings refuse a DTD and resolve no external resources, so an
                ' imported file cannot pull in anything from outside itself.
                xmlSettings = New System.Xml.XmlReaderSettings
                xmlSettings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
                xmlSettings.XmlResolver = Nothing

                ' The schema must be read before the data, so the rows arrive with the column
                ' types the export recorded.
                Using schemaReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(strXSCFileName, xmlSettings)
                    dt.ReadXmlSchema(schemaReader)
                End Using
                Using dataReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(strXMLFileName, xmlSettings)
                    dt.ReadXml(dataReader)
                End Using

                ' The extracted files are removed once the table has been loaded.
                My.Computer.FileSystem.DeleteFile(strXMLFileName)
                My.Computer.FileSystem.DeleteFile(strXSCFileName)

                ' Columns are read by position: index 1 is used as the description and index 2 as
                ' the code. This depends on the column order in the exported table.
                For Each row In dt.Rows

                    ' A row is skipped if either its code or its description already exists. Only
                    ' wholly new materials are added.
                    If (Not Data.DoesMaterialExistByCode(CStr(row(2))) AndAlso Not Data.DoesMaterialExistByDesc(CStr(row(1)))) Then
                        ' ImportRow copies the row's values and state into the live Materials
                        ' table of the shared data set.
                        Data.ds.Tables("Materials").ImportRow(row)
                    End If

                Next

                ' The window is closed right after the import, so the grid is never reloaded with
                ' the new rows.
                MsgBox("Your materials have been imported. The materials window will close after this process has completed")
                Me.Close()

            End If

        End With

    End Sub

    ''' <summary>
    ''' Opens the spreadsheet import form. Show, not ShowDialog, keeps this window usable while it
    ''' is open, and the form is not disposed here.
    ''' </summary>
    Private Sub ImportFromACSVOrSpreadsheetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportFromACSVOrSpreadsheetToolStripMenuItem.Click

        'Spreadsheet as defined by the setup of the spreadsheet within frmMaterialDefaults, not an actual excel file.

        Dim frmImportSpreadsheet As frmMaterialsImport

        frmImportSpreadsheet = New frmMaterialsImport

        frmImportSpreadsheet.Show()

    End Sub
End Class
