' Implements the part-properties dialog that edits one or several selected grid rows. ShowMe
' stores the rows in partRows, shows the form modally and returns partRows afterwards. The Load
' handler fills combos, captions and tooltips, then branches. With several rows it compares 25
' mapped columns of the part DataView across every selected part and fills each control with the
' shared value, or a blank, default or indeterminate state. With one row it hands the part GUID to
' LoadPart. EnableKnowledgeInformationTab sets which secondary knowledge, doit and post controls
' are enabled, based on two flags of the first job record.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports System.Data.Odbc
Imports Infragistics.Win
Imports System.Drawing.Printing
Imports System.ComponentModel

Partial Public Class frmPartProperties
    Inherits System.Windows.Forms.Form

#Region "Properties"
    ''' <summary>
    ''' Hands back partRows as it stands once the modal dialog closes, so callers get the same
    ''' collection they passed in unless the form reassigns partRows while it is open.
    ''' </summary>
    Public Function ShowMe(ByVal pRows As DataGridViewSelectedRowCollection) As DataGridViewSelectedRowCollection
        partRows = pRows
        Me.ShowDialog()
        Return partRows
    End Function
#End Region

#Region "Form Events"
    Private Sub frmPartProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Kept in its own Try so a failure loading combos or captions is reported separately and
        ' does not stop the part values from loading below.
        Try
            LoadCombos()
            LoadLabelCaptions()

            SetToolTips(Me)
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "This window did not load correctly.")
        End Try
        Try

            'Make sure chkmanualoriginpart disabled unless part is scn
            If Utilities.GetPartType(Data.dvPartRecords(0)("PartName")) = "SCN" Then
                chkManualOriginPart.Enabled = True
            Else
                chkManualOriginPart.Enabled = False
            End If

            ' The else branch reads partRows(0), so at least one row is expected. With an empty
            ' selection that read throws, and the outer handler reports the error.
            If partRows.Count > 1 Then
                mode = 1
                '100% mode

                '========================================================================
                'manual mapping of fields
                arFields(0).index = 3 'material
                ' Each index is a column ordinal in Data.dvPartRecords, not a control position.
                ' The null handling below keys on array positions 22, 23 and 24, so reordering or
                ' inserting entries must keep those special cases aligned with FillerQty, IsMirror
                ' and Mirror Axis.
                arFields(1).index = 4 ' gen rec xdim
                arFields(2).index = 5 ' gen rec ydim
                arFields(3).index = 6 ' gen rec zdim
                arFields(4).index = 7 'qty
                arFields(5).index = 9 'ignore backside
                arFields(6).index = 10 'PostBackside
                arFields(7).index = 11 'GenLabel1
                arFields(8).index = 12 'GenLabel2
                arFields(9).index = 13 'GenLabel3
                arFields(10).index = 14 'GenLabel4
                arFields(11).index = 16 'Manual Origin
                arFields(12).index = 35 ' IsRotatePartAsOrdered
                arFields(13).index = 36 ' RotateAngle
                arFields(14).index = 46 'IsStartPartLongSide
                arFields(15).index = 47 'InheritLabelForLayerFromPanel
                arFields(16).index = 56 'Shape done part text
                arFields(17).index = 57 'GenLabel5
                arFields(18).index = 58 'GenLabel6
                arFields(19).index = 59 'GenLabel7
                arFields(20).index = 60 'GenLabel8
                arFields(21).index = 62 'NestRotation
                arFields(22).index = 63 ' FillerQty
                arFields(23).index = 65 ' IsMirror
                arFields(24).index = 66 ' Mirror Axis

                '========================================================
                'loop setting value for each field and set same flag to true
                '= to other selected parts, if value differs then set same 
                'to false.
                '---------------------------------------------------------
                For i As Integer = 0 To 24

                    ' The reference value comes from row 0 of the view as it is filtered now. For
                    ' field 0 that is the view's current first row. For later fields it is the
                    ' last selected part, because the inner loop below leaves the filter on that
                    ' part's GUID.
                    arFields(i).value = Data.dvPartRecords(0)(arFields(i).index)

                    'quick dirty fix for now
                    If i = 24 Then
                        ' A null reference value is replaced by a type-appropriate default: 0 for
                        ' the axis and filler count, False for the mirror flag, and an empty
                        ' string for everything else. Later comparisons and the checkbox guards
                        ' rely on these defaults.
                        If IsDBNull(Data.dvPartRecords(0)(arFields(i).index)) Then
                            arFields(i).value = 0
                        End If
                    ElseIf i = 23 Then
                        If IsDBNull(Data.dvPartRecords(0)(arFields(i).index)) Then
                            arFields(i).value = False
                        End If
                    ElseIf i = 22 Then
                        If IsDBNull(Data.dvPartRecords(0)(arFields(i).index)) Then
                            arFields(i).value = 0
                        End If
                    Else
                        If IsDBNull(Data.dvPartRecords(0)(arFields(i).index)) Then
                            arFields(i).value = ""
                        End If
                    End If

                    'quick dirty fix for now
                    '/============================================================
                    arFields(i).same = True
                    ' Each selected part is isolated by setting RowFilter to its GUID, so row 0 of
                    ' the view becomes that part. Any mismatch clears the same flag, and a single
                    ' differing part is enough for the field to show as mixed.
                    For ipart = 0 To partRows.Count - 1

                        'get biggy by GUID, set the filter to get current part
                        'and apply current val to it
                        '-------------------------------------------------------
                        Data.dvPartRecords.RowFilter = "PartGUID = '" & partRows(ipart).Cells("PartGUID").Value & "'"

                        'quick dirty fix for now
                        '-----------------------------------------
                        If i = 24 Then
                            ' Unlike the reference-value defaults above, these assignments write 0
                            ' or False back into the part's data row itself. The null is therefore
                            ' gone from the underlying data, not only from the comparison.
                            If IsDBNull(Data.dvPartRecords(0)(arFields(i).index)) Then
                                Data.dvPartRecords(0)(arFields(i).index) = 0
                            End If
                        ElseIf i = 23 Then
                            If IsDBNull(Data.dvPartRecords(0)(arFields(i).index)) Then
                                Data.dvPartRecords(0)(arFields(i).index) = False
                            End If
                        ElseIf i = 22 Then
                            If IsDBNull(Data.dvPartRecords(0)(arFields(i).index)) Then
                                Data.dvPartRecords(0)(arFields(i).index) = 0
                            End If
                        End If

                        'quick dirty fix for now
                        '/=====================================
                        If arFields(i).value <> Utilities.CheckNull(Data.dvPartRecords(0)(arFields(i).index), rcMiscFunctions.clsUtility.nVarType.e_string, Nothing) Then
                            arFields(i).same = False
                        End If
                    Next
                Next
                'loops setting value for each field and ensure same flag is true
                '================================================================

                If arFields(0).same Then
                    cboMaterials.Text = arFields(0).value
                Else
                    cboMaterials.Text = ""
                End If

                If arFields(1).same Then
                    txtGenRecXDim.Text = arFields(1).value
                Else
                    txtGenRecXDim.Text = ""
                End If

                If arFields(2).same Then
                    txtGenRecYDim.Text = arFields(2).value
                Else
                    txtGenRecYDim.Text = ""
                End If

                If arFields(3).same Then
                    txtGenRecZDim.Text = arFields(3).value
                Else
                    txtGenRecZDim.Text = ""
                End If

                If arFields(4).same Then
                    txtQty.Text = arFields(4).value
                Else
                    ' A mixed quantity shows "0" rather than a blank, which keeps txtQty numeric
                    ' for the scrollbar setup at the end of the handler.
                    txtQty.Text = "0"
                End If

                If arFields(5).same Then
                    ' The empty-string guard covers a reference value that was null, which was
                    ' turned into "" above. Only fields 5, 12 and 16 get this guard.
                    chkIgnoreLayerPanel.Checked = IIf(arFields(5).value.ToString = "", False, arFields(5).value)
                Else
                    chkIgnoreLayerPanel.CheckState = CheckState.Indeterminate
                End If


                If arFields(6).same Then

                    ' This reads the view's row 0, which after the comparison loop is the last
                    ' selected part. The Backside code means different options depending on the
                    ' origin. With a manual origin, "1", "2" and "3" map to nest, single part and
                    ' backside macro. Otherwise, "0", "2", "1", "4" and "5" map to nest, single
                    ' part, backside macro, both and irregular stock. Codes outside these sets
                    ' leave every option as it was.
                    If Data.dvPartRecords(0)("ManualOrgin") = "MANUAL ORIGIN" Then
                        Select Case Utilities.AllTrim(Data.dvPartRecords(0)("Backside"), False)
                            Case "1"
                                optNestPart.Checked = True
                            Case "2"
                                optCodeAsSinglePart.Checked = True
                            Case "3"
                                optHasBacksideMacro.Checked = True
                        End Select
                    Else
                        Select Case Utilities.AllTrim(Data.dvPartRecords(0)("Backside"), False)
                            Case "0"
                                optNestPart.Checked = True
                            Case "2"
                                optCodeAsSinglePart.Checked = True
                                EnableKnowledgeInformationTab()
                            Case "1"
                                optHasBacksideMacro.Checked = True
                            Case "4"
                                optBoth.Checked = True
                            Case "5"
                                optIrregularStock.Checked = True
                        End Select
                    End If
                    ' Runs after either mapping, so a nest-part selection always ends with part
                    ' knowledge disabled.
                    If optNestPart.Checked Then DisablePartKnowledge()
                End If

                If arFields(7).same Then
                    txtGenLabel1.Text = arFields(7).value
                Else
                    txtGenLabel1.Text = ""
                End If
                If arFields(8).same Then
                    txtGenLabel2.Text = arFields(8).value
                Else
                    txtGenLabel2.Text = ""
                End If
                If arFields(9).same Then
                    txtGenLabel3.Text = arFields(9).value
                Else
                    txtGenLabel3.Text = ""
                End If
                If arFields(10).same Then
                    txtGenLabel4.Text = arFields(10).value
                Else
                    txtGenLabel4.Text = ""
                End If

                If arFields(11).same Then
                    ' The origin checkbox is checked only when the stored text equals "MANUAL
                    ' ORIGIN" exactly.
                    If arFields(11).value = "MANUAL ORIGIN" Then
                        chkManualOriginPart.Checked = True
                    Else
                        chkManualOriginPart.Checked = False
                    End If
                Else
                    chkManualOriginPart.CheckState = CheckState.Indeterminate
                End If

                If arFields(12).same Then
                    chkRotatePart.Checked = IIf(arFields(12).value.ToString = "", False, arFields(12).value)
                Else
                    chkRotatePart.CheckState = CheckState.Indeterminate
                End If

                If arFields(13).same Then
                    ' A rotate angle of -1 checks both mirror and rotate instead of filling the
                    ' angle box. For example, a stored -1 leaves txtRotateAngle untouched, while
                    ' 90 is copied into it. chkMirror can still be overwritten by the IsMirror
                    ' field further down.
                    If arFields(13).value.ToString <> "" AndAlso arFields(13).value = -1 Then
                        chkMirror.Checked = True
                        chkRotatePart.Checked = True
                    Else
                        txtRotateAngle.Text = arFields(13).value
                    End If
                Else
                    chkMirror.CheckState = CheckState.Indeterminate
                    chkRotatePart.CheckState = CheckState.Indeterminate
                End If

                If arFields(14).same Then
                    ' This field has no empty-string guard, so its value must convert to Boolean.
                    ' Text that does not convert throws, and the outer handler reports the load
                    ' error. The same applies to field 15 below.
                    chkStartLongSide.Checked = arFields(14).value
                Else
                    chkStartLongSide.CheckState = CheckState.Indeterminate
                End If

                If arFields(15).same Then
                    chkInheritLabelData.Checked = arFields(15).value
                Else
                    chkInheritLabelData.CheckState = CheckState.Indeterminate
                End If

                If arFields(16).same Then
                    chkUseShapeDonePart.Checked = IIf(arFields(16).value.ToString = "", False, arFields(16).value)
                Else
                    chkUseShapeDonePart.CheckState = CheckState.Indeterminate
                End If

                If arFields(17).same Then
                    txtGenLabel5.Text = arFields(17).value
                Else
                    txtGenLabel5.Text = ""
                End If

                If arFields(18).same Then
                    txtGenLabel6.Text = arFields(18).value
                Else
                    txtGenLabel6.Text = ""
                End If

                If arFields(19).same Then
                    txtGenLabel7.Text = arFields(19).value
                Else
                    txtGenLabel7.Text = ""
                End If

                If arFields(20).same Then
                    txtGenLabel8.Text = arFields(20).value
                Else
                    txtGenLabel8.Text = ""
                End If

                If arFields(21).same Then
                    cboNestRotations.Text = arFields(21).value
                Else
                    ' Mixed nest rotations fall back to the "Same as Material" entry rather than a
                    ' blank.
                    cboNestRotations.Text = "Same as Material"
                End If

                If arFields(22).same Then
                    txtFillerQty.Text = arFields(22).value
                Else
                    txtFillerQty.Text = "0"
                End If

                If arFields(23).same Then
                    ' Processed after the rotate-angle block, so when IsMirror agrees across parts
                    ' it decides the final state of chkMirror.
                    chkMirror.Checked = arFields(23).value
                Else
                    chkMirror.CheckState = CheckState.Indeterminate
                End If

                If arFields(24).same Then
                    ' The stored axis is used directly as a list position, and a null was already
                    ' turned into 0. A value outside the combo's item range throws.
                    cboMirrorAxis.SelectedIndex = arFields(24).value
                Else
                    cboMirrorAxis.SelectedIndex = 0
                End If

                'disable file & description for custom partselection
                '----------------------------------------------------
                txtPartPath.Enabled = False
                btnBrowse.Enabled = False
                txtPartDesc.Enabled = False
                txtPartPath.Text = ""
                txtPartDesc.Text = ""

                'need to get file type and set screen status
                '--------------------------------------------------------------
                If Utilities.GetPartType(Data.dvPartRecords(0)("PartName")) = "" Then
                    ' Runs only when Utilities.GetPartType returns an empty type for the part in
                    ' view row 0.
                    SetScreenStatus("MJF")
                End If


            Else
                '==============================================================
                '= This is the primary control only.  All of the secondary 
                '= controls are grabbed across entire selected-row coll in sql
                '= we can probably work this into the primary column search 
                '= if we really work at it.  Fruit for thought
                mstrPartGUID = partRows(0).Cells("PartGUID").Value
                ' Single selection: LoadPart works from mstrPartGUID, so the GUID must be assigned
                ' before the call.
                LoadPart()
            End If

            'gb macros
            'macros tab -- if not scn type disable
            '========================================================================'
            If UCase(Utilities.GetPartType(partRows(0).Cells("FullPartName").Value)) = "SCN" Then
                gbMacros.Enabled = True
            Else
                gbMacros.Enabled = False
            End If

            'qty Setup
            '========================================================================
            vsbQty.Minimum = -32000
            If IsNumeric(txtQty.Text) Then
                ' The quantity scrollbar is synced only when the text is numeric. Non-numeric text
                ' leaves the bar at its existing value instead of throwing.
                vsbQty.Value = CInt(txtQty.Text)
            End If

            vsbFillerQty.Maximum = 32000
            ' The text is converted implicitly, so txtFillerQty must hold a number at this point.
            ' The "0" fallback above and the null-to-0 default on field 22 cover the mixed and
            ' null cases.
            vsbFillerQty.Value = txtFillerQty.Text

            SetControlText(Me)

        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name, "", "There was an error while loading this part.  The properties may not be set correctly.  Confirm and adjust all part properties and press OK to save the changes.")
        Finally
            ' Set in Finally, so it becomes True even when loading failed. It marks that the load
            ' attempt finished, not that it succeeded.
            mbDoneLoading = True
        End Try
    End Sub
#End Region

    Private Sub EnableKnowledgeInformationTab()

        ' With UsePrimaryKnowDrawing off, all secondary knowledge and doit controls are enabled,
        ' and the post controls follow UsePrimaryPost.
        If Not Data.dvJobRecords(0)("UsePrimaryKnowDrawing") Then
            gbSecondary.Enabled = True
            cboKnowledges_sec.Enabled = True
            chkInherit_Know_sec.Enabled = True
            cboDoitFiles_sec.Enabled = True
            chkInherit_Doit_sec.Enabled = True
            If Not Data.dvJobRecords(0)("UsePrimaryPost") Then
                cboPosts_sec.Enabled = True
                chkInherit_Post_sec.Enabled = True
            Else
                cboPosts_sec.Enabled = False
                chkInherit_Post_sec.Enabled = False
            End If
        Else
            'usekprim= true
            If Not Data.dvJobRecords(0)("UsePrimaryPost") Then
                gbSecondary.Enabled = True
                cboKnowledges_sec.Enabled = False
                chkInherit_Know_sec.Enabled = False
                cboDoitFiles_sec.Enabled = True
                chkInherit_Doit_sec.Enabled = True
                cboPosts_sec.Enabled = True
                chkInherit_Post_sec.Enabled = True
            End If
        End If
    End Sub

End Class
