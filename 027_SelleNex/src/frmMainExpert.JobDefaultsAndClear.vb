' Handlers on the expert main form that move values between its controls and the first row of the
' job record view. They also copy that row into the job defaults and reset the job-property
' controls. Option and check handlers write straight into Data.dvJobRecords row 0, which the code
' treats as the current job. The S5 output options also rebuild the sample CNC name through
' GenCNCName, and the advanced-nest options switch the bridge controls on or off.
' ClearJobProperties blanks the job controls, and because several handlers react to
' CheckedChanged, that reset can reach the job row. The remaining handlers create folders and
' jobs, start an external preferences program, and show or hide parts-grid columns.
Option Strict Off
Option Explicit On

Imports rcNetLock.NetLocking
Imports System.Runtime.InteropServices.Marshal
Imports System.Configuration
Imports System.Data.OleDb
Imports Microsoft.Win32

Partial Public Class frmMainExpert

    ''' <summary>
    ''' Each S5 output option stores a numeric code in CNCNameSpace5 (2 material, 4 label 1, 5 label
    ''' 2, 6 none) and then calls GenCNCName. The write runs only when the option is checked and
    ''' row 0 of dvJobRecords exists.
    ''' </summary>
    Private Sub optS5Label1Out_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optS5Label1Out.CheckedChanged

        ' Radio buttons in one group raise CheckedChanged both for the button being unchecked and
        ' for the one being checked, and testing Checked lets only the newly chosen one write. For
        ' example, switching from Label 1 to Material runs this handler with Checked False, which
        ' does nothing, and then the Material handler, which stores 2 and regenerates the name.
        ' The uncheck done by ClearJobProperties also writes nothing here.
        If optS5Label1Out.Checked AndAlso Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords.Item(0)("CNCNameSpace5") = 4

            ' Called after the write, so the regenerated name can reflect the newly stored code.
            Call GenCNCName()
        End If

    End Sub

    Private Sub optS5Label2Out_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optS5Label2Out.CheckedChanged

        ' Without a loaded job row, choosing the option changes only the control and no record.
        If optS5Label2Out.Checked AndAlso Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords.Item(0)("CNCNameSpace5") = 5

            Call GenCNCName()
        End If

    End Sub

    Private Sub optS5MaterialOut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optS5MaterialOut.CheckedChanged

        If optS5MaterialOut.Checked AndAlso Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords.Item(0)("CNCNameSpace5") = 2

            Call GenCNCName()
        End If

    End Sub

    Private Sub optS5NoneOut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optS5NoneOut.CheckedChanged

        ' ClearJobProperties unchecks this option too, and the Checked guard keeps that reset from
        ' storing 6.
        If optS5NoneOut.Checked AndAlso Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords.Item(0)("CNCNameSpace5") = 6

            Call GenCNCName()
        End If

    End Sub

    ''' <summary>
    ''' Copies the settings of the current job record into the job defaults row and saves them, but
    ''' only when the selected list item is a job; otherwise it only shows a prompt.
    ''' </summary>
    Private Sub mnuTools_SetJobDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools_SetJobDefaults.Click
        ' Only the first selected item is examined; with nothing selected the outer else branch
        ' shows its prompt instead.
        If lvJobs.SelectedItems.Count > 0 Then
            With lvJobs.SelectedItems(0)
                ' The fifth column's text marks the row type, and rows whose text is not Job get
                ' the localized prompt below.
                If .SubItems(4).Text = "Job" Then

                    Cursor.Current = Cursors.WaitCursor

                    ' Values come from dvJobRecords row 0, not from the list item, so that row
                    ' must already hold the selected job's record. dvJobDefaults must also have a
                    ' row 0, or the indexer throws.
                    With Data.dvJobDefaults.Item(0)

                        .Item("MeasurementSystem") = Data.dvJobRecords.Item(0).Item("MeasurementSystem")

                        .Item("PrimaryDrawing") = Data.dvJobRecords.Item(0).Item("PrimaryDrawing")
                        .Item("PrimaryPost") = Data.dvJobRecords.Item(0).Item("PrimaryPost")
                        .Item("SecondaryDrawing") = Data.dvJobRecords.Item(0).Item("SecondaryDrawing")
                        .Item("SecondaryPost") = Data.dvJobRecords.Item(0).Item("SecondaryPost")
                        .Item("DOITFile") = Data.dvJobRecords.Item(0).Item("DOITFile")
                        .Item("PrintNest") = Data.dvJobRecords.Item(0).Item("PrintNest")
                        .Item("PrintSingleParts") = Data.dvJobRecords.Item(0).Item("PrintSingleParts")
                        .Item("PartNameRecNum") = Data.dvJobRecords.Item(0).Item("PartNameRecNum")
                        .Item("MeasurementSystem") = Data.dvJobRecords.Item(0).Item("MeasurementSystem")
                        .Item("NCCodeExtension") = Data.dvJobRecords.Item(0).Item("NCCodeExtension")
                        .Item("PrimaryDrawingScrap") = Data.dvJobRecords.Item(0).Item("PrimaryDrawingScrap")
                        .Item("SecondaryDrawingScrap") = Data.dvJobRecords.Item(0).Item("SecondaryDrawingScrap")
                        .Item("DefaultMaterial") = Data.dvJobRecords.Item(0).Item("DefaultMaterial")
                        .Item("DefaultQty") = Data.dvJobRecords.Item(0).Item("DefaultQty")
                        .Item("NameSpace1") = Data.dvJobRecords.Item(0).Item("NameSpace1")
                        .Item("NameSpace2") = Data.dvJobRecords.Item(0).Item("NameSpace2")
                        .Item("NameSpace3") = Data.dvJobRecords.Item(0).Item("NameSpace3")
                        .Item("NameSpace4") = Data.dvJobRecords.Item(0).Item("NameSpace4")
                        .Item("NameSpace5") = Data.dvJobRecords.Item(0).Item("NameSpace5")
                        ' JobGUID is cleared rather than copied, so the defaults row never carries
                        ' the identifier of the job it was taken from.
                        .Item("JobGUID") = ""
                        .Item("DXFLaser") = Data.dvJobRecords.Item(0).Item("DXFLaser")
                        .Item("DontInventoryScrap") = Data.dvJobRecords.Item(0).Item("DontInventoryScrap")
                        .Item("SaveNest") = Data.dvJobRecords.Item(0).Item("SaveNest")
                        .Item("SaveAnestParts") = Data.dvJobRecords.Item(0).Item("SaveAnestParts")
                        .Item("Delimiter2") = Data.dvJobRecords.Item(0).Item("Delimiter2")
                        .Item("Delimiter3") = Data.dvJobRecords.Item(0).Item("Delimiter3")
                        .Item("Delimiter4") = Data.dvJobRecords.Item(0).Item("Delimiter4")
                        .Item("Delimiter5") = Data.dvJobRecords.Item(0).Item("Delimiter5")
                        .Item("LabelInfo1") = Data.dvJobRecords.Item(0).Item("LabelInfo1")
                        .Item("LabelInfo2") = Data.dvJobRecords.Item(0).Item("LabelInfo2")
                        .Item("LabelInfo3") = Data.dvJobRecords.Item(0).Item("LabelInfo3")
                        .Item("LabelInfo4") = Data.dvJobRecords.Item(0).Item("LabelInfo4")
                        .Item("CNCNameSpace1") = Data.dvJobRecords.Item(0).Item("CNCNameSpace1")
                        .Item("CNCNameSpace2") = Data.dvJobRecords.Item(0).Item("CNCNameSpace2")
                        .Item("CNCNameSpace3") = Data.dvJobRecords.Item(0).Item("CNCNameSpace3")
                        .Item("CNCNameSpace4") = Data.dvJobRecords.Item(0).Item("CNCNameSpace4")
                        .Item("CNCNameSpace5") = Data.dvJobRecords.Item(0).Item("CNCNameSpace5")
                        .Item("JobDescription") = Data.dvJobRecords.Item(0).Item("JobDescription")
                        .Item("SPCNCNameSpace1") = Data.dvJobRecords.Item(0).Item("SPCNCNameSpace1")
                        .Item("SPCNCNameSpace2") = Data.dvJobRecords.Item(0).Item("SPCNCNameSpace2")
                        .Item("SPCNCNameSpace3") = Data.dvJobRecords.Item(0).Item("SPCNCNameSpace3")
                        .Item("SPCNCNameSpace4") = Data.dvJobRecords.Item(0).Item("SPCNCNameSpace4")
                        .Item("SPCNCNameSpace5") = Data.dvJobRecords.Item(0).Item("SPCNCNameSpace5")
                        .Item("UsePrimaryKnowDrawing") = Data.dvJobRecords.Item(0).Item("UsePrimaryKnowDrawing")
                        .Item("UsePrimaryPost") = Data.dvJobRecords.Item(0).Item("UsePrimaryPost")
                        .Item("Template") = Data.dvJobRecords.Item(0).Item("Template")
                        .Item("SaveGeometry") = Data.dvJobRecords.Item(0).Item("SaveGeometry")
                        .Item("RepeatedLayout") = Data.dvJobRecords.Item(0).Item("RepeatedLayout")
                        .Item("QtyPrintLabel") = Data.dvJobRecords.Item(0).Item("QtyPrintLabel")
                        .Item("PrintSingleBarCode") = Data.dvJobRecords.Item(0).Item("PrintSingleBarCode")
                        .Item("UseAnestDefaults") = Data.dvJobRecords.Item(0).Item("UseAnestDefaults")
                        .Item("SecondShiftName") = Data.dvJobRecords.Item(0).Item("SecondShiftName")
                        .Item("PackingDirection") = Data.dvJobRecords.Item(0).Item("PackingDirection")
                        .Item("NestingStart") = Data.dvJobRecords.Item(0).Item("NestingStart")
                        .Item("LabelParts") = Data.dvJobRecords.Item(0).Item("LabelParts")
                        .Item("LabelRepParts") = Data.dvJobRecords.Item(0).Item("LabelRepParts")
                        .Item("LabelTextSize") = Data.dvJobRecords.Item(0).Item("LabelTextSize")
                        .Item("SummaryReport") = Data.dvJobRecords.Item(0).Item("SummaryReport")
                        .Item("SummaryTextSize") = Data.dvJobRecords.Item(0).Item("SummaryTextSize")
                        .Item("Accuracy") = Data.dvJobRecords.Item(0).Item("Accuracy")
                        .Item("FileFormat") = Data.dvJobRecords.Item(0).Item("FileFormat")
                        .Item("ShapeDone") = Data.dvJobRecords.Item(0).Item("ShapeDone")
                        .Item("SheetOrgin") = Data.dvJobRecords.Item(0).Item("SheetOrgin")
                        .Item("PartShapeDone") = Data.dvJobRecords.Item(0).Item("PartShapeDone")
                        .Item("SheetNumberPersist") = Data.dvJobRecords.Item(0).Item("SheetNumberPersist")
                        .Item("PrintJobReports") = Data.dvJobRecords.Item(0).Item("PrintJobReports")
                        .Item("StartPointLong") = Data.dvJobRecords.Item(0).Item("StartPointLong")
                        .Item("Bridge") = Data.dvJobRecords.Item(0).Item("Bridge")
                        .Item("BridgeWidth") = Data.dvJobRecords.Item(0).Item("BridgeWidth")
                        .Item("MinCornerOffset") = Data.dvJobRecords.Item(0).Item("MinCornerOffset")
                        .Item("MinAngle") = Data.dvJobRecords.Item(0).Item("MinAngle")
                        .Item("MinBridgePerPart") = Data.dvJobRecords.Item(0).Item("MinBridgePerPart")
                        .Item("CodeAsSinglePart") = Data.dvJobRecords.Item(0).Item("CodeAsSinglePart")
                        .Item("NestPart") = Data.dvJobRecords.Item(0).Item("NestPart")
                        .Item("CommonLine") = Data.dvJobRecords.Item(0).Item("CommonLine")
                        .Item("NestAndCodeSinglePart") = Data.dvJobRecords.Item(0).Item("NestAndCodeSinglePart")
                        .Item("RenameLayers") = Data.dvJobRecords.Item(0).Item("RenameLayers")
                        .Item("SmallArea") = Data.dvJobRecords.Item(0).Item("SmallArea")
                        .Item("SequenceSort") = Data.dvJobRecords.Item(0).Item("SequenceSort")
                        .Item("CreateSummaryReport") = Data.dvJobRecords.Item(0).Item("CreateSummaryReport")
                        .Item("DefaultFillerQty") = Data.dvJobRecords.Item(0).Item("DefaultFillerQty")
                        .Item("IsIrregularPart") = Data.dvJobRecords.Item(0).Item("IsIrregularPart")
                        .Item("HasBacksidePart") = Data.dvJobRecords.Item(0).Item("HasBacksidePart")
                        .Item("LabelInfo5") = Data.dvJobRecords.Item(0).Item("LabelInfo5")
                        .Item("LabelInfo6") = Data.dvJobRecords.Item(0).Item("LabelInfo6")
                        .Item("LabelInfo7") = Data.dvJobRecords.Item(0).Item("LabelInfo7")
                        .Item("LabelInfo8") = Data.dvJobRecords.Item(0).Item("LabelInfo8")
                        .Item("AssemblyUseMasterSettings") = Data.dvJobRecords.Item(0).Item("AssemblyUseMasterSettings")
                        .Item("NestHorzSpacing") = Data.dvJobRecords.Item(0).Item("NestHorzSpacing")
                        .Item("NestVertSpacing") = Data.dvJobRecords.Item(0).Item("NestVertSpacing")
                        .Item("NestLayoutsPerRow") = Data.dvJobRecords.Item(0).Item("NestLayoutsPerRow")
                        .Item("NestSummaryLength") = Data.dvJobRecords.Item(0).Item("NestSummaryLength")
                        .Item("NestSummaryLocation") = Data.dvJobRecords.Item(0).Item("NestSummaryLocation")
                        ' This one value goes to the system defaults view, not the job defaults
                        ' row, and it is read from DefaultACADPrinter but stored under
                        ' DefaultPrinter.
                        Data.dvSystemDefaults(0).Item("DefaultPrinter") = Data.dvJobRecords.Item(0).Item("DefaultACADPrinter")
                        .Item("BacksideNesting") = Data.dvJobRecords.Item(0).Item("BacksideNesting")
                        .Item("OpenCartControlCBOKey") = Data.dvJobRecords.Item(0).Item("OpenCartControlCBOKey")
                        .Item("AssemblyLabelsInheritSetting") = Data.dvJobRecords.Item(0).Item("AssemblyLabelsInheritSetting")
                    End With

                    ' Saving happens once, after every column has been assigned, so the defaults
                    ' are stored as one complete set.
                    Call Data.SaveJobDefaults()

                    Cursor.Current = Cursors.Default
                Else
                    ' The message follows the configured language, and any id other than the two
                    ' listed falls back to the English text.
                    Select Case Data.Defaults.LanguageId
                        Case LanguageIDs.ENG
                            MessageBox.Show("Select a job prior to setting Job Defaults.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case LanguageIDs.CHS
                            MessageBox.Show("在落下之前选择一份工作 Job Defaults.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else
                            MessageBox.Show("Select a job prior to setting Job Defaults.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Select
                End If
            End With
        Else
            ' Reached when no list item is selected at all.
            Select Case Data.Defaults.LanguageId
                Case LanguageIDs.ENG
                    MessageBox.Show("Select a job prior to adding a part.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case LanguageIDs.CHS
                    MessageBox.Show("在加部分之前选择一份工作。", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    MessageBox.Show("Select a job prior to adding a part.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' The three advanced-nest options keep Bridge and CommonLine mutually exclusive: at most one
    ''' is True, and Off sets both False. Only the bridge choice enables the bridge controls. These
    ''' handlers use Click, so they respond to the user's click rather than to the programmatic
    ''' unchecking in ClearJobProperties. They index row 0 with no count check, so a job row must be
    ''' loaded.
    ''' </summary>
    Private Sub optAdvNestBridge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAdvNestBridge.Click

        Data.dvJobRecords.Item(0)("Bridge") = True
        Data.dvJobRecords.Item(0)("CommonLine") = False

        Call EnableBridgeControls()

    End Sub

    Private Sub optAdvNestCommon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAdvNestCommon.Click

        Data.dvJobRecords.Item(0)("CommonLine") = True
        Data.dvJobRecords.Item(0)("Bridge") = False

        Call DisableBridgeControls()

    End Sub

    Private Sub optAdvNestOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAdvNestOff.Click

        Data.dvJobRecords.Item(0)("Bridge") = False
        Data.dvJobRecords.Item(0)("CommonLine") = False

        Call DisableBridgeControls()

    End Sub

    ''' <summary>
    ''' Returns the job-property controls to a blank state: check boxes and options unchecked, text
    ''' boxes emptied, quantities set to 0 and both combo boxes set to their first entry. It assigns
    ''' only controls, but setting Checked raises CheckedChanged. As a result,
    ''' optNestPart_CheckedChanged, optBoth_CheckedChanged and chkEnableShapeDone_CheckedChanged
    ''' write False into job row 0 whenever a row is loaded and the control was checked.
    ''' </summary>
    Private Sub ClearJobProperties()

        'general Tab
        chkUsePrimaryDrawing.Checked = False
        chkUsePrimaryPost.Checked = False
        chkDXFLaser.Checked = False
        chkEnableShapeDone.Checked = False

        'Delimiter Tab
        optS1PartName.Checked = False
        ' Unchecking every option in a group leaves that group with no selection rather than a
        ' default choice.
        optS1PartNumber.Checked = False
        optS2PartName.Checked = False
        optS2PartNumber.Checked = False
        optS2Material.Checked = False
        optS2XDim.Checked = False
        optS2YDim.Checked = False
        optS2ZDim.Checked = False
        optS2Quantity.Checked = False
        optS2JobName.Checked = False
        optS2None.Checked = False
        optS2Label1.Checked = False
        optS2Label2.Checked = False
        optS2Label3.Checked = False
        optS2Label4.Checked = False
        optS3PartName.Checked = False
        optS3PartNumber.Checked = False
        optS3Material.Checked = False
        optS3XDim.Checked = False
        optS3YDim.Checked = False
        optS3ZDim.Checked = False
        optS3Quantity.Checked = False
        optS3JobName.Checked = False
        optS3None.Checked = False
        optS3Label1.Checked = False
        optS3Label2.Checked = False
        optS3Label3.Checked = False
        optS3Label4.Checked = False
        optS4PartName.Checked = False
        optS4PartNumber.Checked = False
        optS4Material.Checked = False
        optS4XDim.Checked = False
        optS4YDim.Checked = False
        optS4ZDim.Checked = False
        optS4Quantity.Checked = False
        optS4JobName.Checked = False
        optS4None.Checked = False
        optS4Label1.Checked = False
        optS4Label2.Checked = False
        optS4Label3.Checked = False
        optS4Label4.Checked = False
        optS5PartName.Checked = False
        optS5PartNumber.Checked = False
        optS5Material.Checked = False
        optS5XDim.Checked = False
        optS5YDim.Checked = False
        optS5ZDim.Checked = False
        optS5Quantity.Checked = False
        optS5JobName.Checked = False
        optS5None.Checked = False
        optS5Label1.Checked = False
        optS5Label2.Checked = False
        optS5Label3.Checked = False
        optS5Label4.Checked = False
        txtCustomDelimiter2.Text = ""
        txtCustomDelimiter3.Text = ""
        txtCustomDelimiter4.Text = ""
        txtCustomDelimiter5.Text = ""

        'Summary Tab
        chkPrintNests.Checked = False
        chkPrintNonNested.Checked = False
        chkResetSheetCounter.Checked = False
        chkPrintJobReports.Checked = False
        chkPrintSheetQuantity.Checked = False
        chkPrintOneBarcodePerSheet.Checked = False
        chkCreateSummaryReport.Checked = False

        'Label Info Tab
        txtGenericLabel1.Text = ""
        txtGenericLabel2.Text = ""
        txtGenericLabel3.Text = ""
        txtGenericLabel4.Text = ""
        txtGenericLabel5.Text = ""
        txtGenericLabel6.Text = ""
        txtGenericLabel7.Text = ""
        txtGenericLabel8.Text = ""
        txtFileExtension.Text = ""
        ' The S5 output handlers ignore these unchecks because they act only when Checked is True,
        ' so CNCNameSpace5 keeps its stored code. The sample name box is blanked directly further
        ' down.
        optS1JobNameOut.Checked = False
        optS1MaterialOut.Checked = False
        optS1FirstMaterialAttributeOut.Checked = False
        optS1Label1Out.Checked = False
        optS1Label2Out.Checked = False
        optS2JobNameOut.Checked = False
        optS2MaterialOut.Checked = False
        optS2FirstMaterialAttributeOut.Checked = False
        optS2Label1Out.Checked = False
        optS2Label2Out.Checked = False
        optS2NoneOut.Checked = False
        optS3JobNameOut.Checked = False
        optS3MaterialOut.Checked = False
        optS3FirstMaterialAttributeOut.Checked = False
        optS3Label1Out.Checked = False
        optS3Label2Out.Checked = False
        optS3NoneOut.Checked = False
        optS4JobNameOut.Checked = False
        optS4MaterialOut.Checked = False
        optS4FirstMaterialAttributeOut.Checked = False
        optS4Label1Out.Checked = False
        optS4Label2Out.Checked = False
        optS4NoneOut.Checked = False
        optS5JobNameOut.Checked = False
        optS5MaterialOut.Checked = False
        optS5FirstMaterialAttributeOut.Checked = False
        optS5Label1Out.Checked = False
        optS5Label2Out.Checked = False
        optS5NoneOut.Checked = False
        txtSampleCNCName.Text = ""

        'Part Info Tab
        txtDefaultQuantity.Text = "0"
        ' Quantities are reset to the text 0 rather than emptied, unlike the other text boxes
        ' here.
        txtDefaultFillerQuantity.Text = "0"
        optBoth.Checked = False
        optCodeAsSinglePart.Checked = False
        optNestPart.Checked = False
        optIrregularStock.Checked = False
        optHasBacksideMacro.Checked = False
        chkEnableShapeDonePart.Checked = False

        'Advanced Nest Tab
        chkStartOnLongestSide.Checked = False
        chkUseAutoNestFontSettings.Checked = False
        chkSaveNestPartsAsDrawings.Checked = False
        chkSaveAutoNestPartsTasks.Checked = False
        chkDisplayRepeatedLayouts.Checked = False
        chkLabelParts.Checked = False
        chkLabelRepeatedParts.Checked = False
        txtLabelsTextSize.Text = ""
        chkIncludeSummaryReport.Checked = False
        txtSummaryReportTextSize.Text = ""
        ' SelectedIndex 0 requires each combo box to hold at least one item; on an empty list the
        ' assignment throws.
        cboAccuracies.SelectedIndex = 0
        cboMeasurements.SelectedIndex = 0
        optAuto.Checked = False
        optNestStartPointLL.Checked = False
        optSheetOrginLL.Checked = False
        optAdvNestOff.Checked = False
        optAdvNestCommon.Checked = False
        optAdvNestBridge.Checked = False
        ' Called directly because setting Checked on the advanced-nest options does not raise
        ' their Click handlers, which are what normally switch the bridge controls.
        Call DisableBridgeControls()
        txtBridgeWidth.Text = ""
        txtMinCornerOffset.Text = ""
        txtMinBridgeAngle.Text = ""
        txtMaxBridgesPerPart.Text = ""

    End Sub

    Private Sub cmnuDgParts_SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDgParts_SelectAll.Click

        ' What gets selected follows the grid's selection settings.
        dgParts.SelectAll()

    End Sub


    Private Sub optNestPart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNestPart.CheckedChanged

        ' Stores the option's state on every change, True when checked and False when it is
        ' unchecked, for example by choosing another option in its group or by ClearJobProperties.
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords.Item(0)("NestPart") = optNestPart.Checked
        End If

    End Sub

    Private Sub optBoth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBoth.CheckedChanged

        ' Same pattern as optNestPart_CheckedChanged, written to the NestAndCodeSinglePart column.
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords.Item(0)("NestAndCodeSinglePart") = optBoth.Checked
        End If

    End Sub

    Private Sub chkEnableShapeDone_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableShapeDone.CheckedChanged

        ' Same pattern for the ShapeDone column; the value mirrors the check box after each
        ' change.
        If Data.dvJobRecords.Count > 0 Then
            Data.dvJobRecords.Item(0)("ShapeDone") = chkEnableShapeDone.Checked
        End If

    End Sub

    Private Sub tsbNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNewFolder.Click, cmnu_NewFolder.Click

        ' The wait cursor covers only the NewFolder call and is restored right after it returns.
        Cursor.Current = Cursors.WaitCursor

        Call NewFolder()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Wired to both the toolbar button and the context-menu item, so both paths behave
    ''' identically.
    ''' </summary>
    Private Sub tsbNewJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNewJob.Click, cmnu_NewJob.Click

        Cursor.Current = Cursors.WaitCursor

        ' Every list item is deselected first, so no existing job stays selected when
        ' NewJob(False) runs.
        For intCurrJob As Integer = 0 To lvJobs.Items.Count - 1
            lvJobs.Items(intCurrJob).Selected = False
        Next

        Call NewJob(False)

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub mnuTools_AnestSystemPreferences_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools_AnestSystemPreferences.Click

        ' The program folder is read from the per-user registry value anestLocation, and C:\anest
        ' is used when that value is missing under an existing key. sysdata.exe is appended after
        ' a backslash. Under Option Strict Off the 1 is converted to the argument string "1".
        Process.Start(CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\NC Microproducts\NC Polaris\8.4\Nesting", "anestLocation", "C:\anest") & "\" & "sysdata.exe"), 1)

    End Sub

    Private Sub cmnuDgParts_Columns_RotatePart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDgParts_Columns_RotatePart.Click
        ' Column visibility mirrors the menu item's Checked state as it stands when Click is
        ' raised. The column name must exist in dgParts, otherwise the lookup yields Nothing and
        ' the assignment throws.
        dgParts.Columns("RotatePart").Visible = cmnuDgParts_Columns_RotatePart.Checked
    End Sub

    Private Sub cmnuDgParts_Columns_IgnoreLayerPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDgParts_Columns_IgnoreLayerPanel.Click
        ' The menu item's name says IgnoreLayerPanel, but the grid column it toggles is named
        ' IgnorePanel.
        dgParts.Columns("IgnorePanel").Visible = cmnuDgParts_Columns_IgnoreLayerPanel.Checked
    End Sub

    Private Sub cmnuDgParts_Columns_StartPointLongestSide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDgParts_Columns_StartPointLongestSide.Click
        ' Same toggle for the StartPointLong column, whose name matches the job setting copied
        ' into the defaults above.
        dgParts.Columns("StartPointLong").Visible = cmnuDgParts_Columns_StartPointLongestSide.Checked
    End Sub

End Class
