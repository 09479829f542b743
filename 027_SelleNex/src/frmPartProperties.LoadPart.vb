' Fills the part-properties form from shared data views in `Data`. Control captions go through a
' name-prefix check and `GetText`. The materials combo box is filled from the materials view. The
' part whose GUID is in `mstrPartGUID` is copied from the part-records view into the form's text
' boxes, check boxes and option buttons. Label captions come from the first captions row.
' `LoadPart` leaves its row filter on the part-records view and may write 0 into the row's
' `FillerQty`; errors in the two loaders go to `ErrorWrapper` rather than out to the caller.
Partial Public Class frmPartProperties
    Inherits System.Windows.Forms.Form

#Region "Controls"

    ''' <summary>
    ''' Walks the control tree depth-first. It passes the control itself, and then each direct
    ''' child, to `GetText` when the name starts with one of the listed prefixes. `Strings.Left`
    ''' returns the whole name when it is shorter than the count, so "gb" matches a control named
    ''' exactly "gb".
    ''' </summary>
    Private Sub SetControlText(ByVal cntrl As Control)
        If Strings.Left(cntrl.Name, 3) = "lbl" Or Strings.Left(cntrl.Name, 3) = "btn" Or Strings.Left(cntrl.Name, 3) = "mnu" Or
                Strings.Left(cntrl.Name, 4) = "cmnu" Or Strings.Left(cntrl.Name, 3) = "opt" Or Strings.Left(cntrl.Name, 3) = "chk" Or
                Strings.Left(cntrl.Name, 2) = "gb" Or Strings.Left(cntrl.Name, 2) = "tp" Or Strings.Left(cntrl.Name, 3) = "tsb" Then
            cntrl.Text = GetText(cntrl.Name, cntrl.Text, Data.Defaults.LanguageId)
        End If

        ' A child that has its own children is handled by the recursive call and then checked
        ' again by this loop. Because `GetText` returns its input, the second pass leaves the same
        ' text.
        For i As Integer = 0 To cntrl.Controls.Count - 1
            If cntrl.Controls(i).Controls.Count > 0 Then
                SetControlText(cntrl.Controls(i))
            End If

            If Strings.Left(cntrl.Controls(i).Name, 3) = "lbl" Or Strings.Left(cntrl.Controls(i).Name, 3) = "btn" Or
                    Strings.Left(cntrl.Controls(i).Name, 3) = "mnu" Or
                    Strings.Left(cntrl.Controls(i).Name, 4) = "cmnu" Or Strings.Left(cntrl.Controls(i).Name, 3) = "opt" Or
                    Strings.Left(cntrl.Controls(i).Name, 3) = "chk" Or
                    Strings.Left(cntrl.Controls(i).Name, 2) = "gb" Or Strings.Left(cntrl.Name, 2) = "tp" Or Strings.Left(cntrl.Controls(i).Name, 3) = "tsb" Then
                cntrl.Controls(i).Text = GetText(cntrl.Controls(i).Name, cntrl.Controls(i).Text, Data.Defaults.LanguageId)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns `txt` as given and ignores the control name and language id, so every caption passed
    ''' through it stays unchanged.
    ''' </summary>
    Private Function GetText(ByVal cntrl As String, ByVal txt As String, ByVal intLangId As Integer) As String
        Return txt
    End Function

#End Region

#Region "Materials"
    ''' <summary>
    ''' Adds one combo item per row of the materials view, showing either the description or the
    ''' code depending on the system default `MatDescCode`.
    ''' </summary>
    Private Sub LoadMaterials()
        Dim i As Integer
        Dim dv As DataView = Data.dvMaterials
        For i = 0 To dv.Count - 1
            ' The setting is read on every pass. A value other than 0 or 1 adds nothing, so the
            ' combo box stays empty. With 1, the view is sorted by code, and the items appear in
            ' code order.
            If Data.dvSystemDefaults(0)("MatDescCode") = 0 Then
                Data.dvMaterials.Sort = "MatDesc ASC"
                cboMaterials.Items.Add(dv(i)("MatDesc"))
            ElseIf Data.dvSystemDefaults(0)("MatDescCode") = 1 Then
                Data.dvMaterials.Sort = "MatCode Asc"
                cboMaterials.Items.Add(dv(i)("MatCode"))
            End If

        Next
        ' Only the local reference is cleared; the shared view and its sort order remain.
        dv = Nothing
    End Sub
#End Region

#Region "Part Information"
    ''' <summary>
    ''' Copies the record matching `mstrPartGUID` into the form. When no row matches, no control is
    ''' changed.
    ''' </summary>
    Private Sub LoadPart()
        Try
            Dim dv As DataView = Data.dvPartRecords
            ' The filter stays on the part-records view after this method returns.
            dv.RowFilter = "PartGUID = '" & mstrPartGUID & "'"
            If dv.Count > 0 Then
                ' The extension without its dot, upper-cased, sets the screen status; "door.dxf"
                ' gives "DXF".
                SetScreenStatus(System.IO.Path.GetExtension(dv(0)("PartName")).Replace(".", "").ToUpper)
                txtPartPath.Text = dv(0)("PartName")
                txtPartDesc.Text = dv(0)("Description")
                cboMaterials.Text = Data.ReturnMaterialDesc(CInt(dv(0)("MaterialId")))
                txtQty.Text = dv(0)("Qty")
                If IsNumeric(dv(0)("Qty")) Then
                    ' A quantity of -1 checks `chkMaxQty`; other values leave that box as it was.
                    If dv(0)("Qty") = -1 Then chkMaxQty.Checked = True
                End If
                ' A null or empty `FillerQty` is written back into the row as 0 before being
                ' shown, so the row itself changes.
                If Not IsDBNull(dv(0)("FillerQty")) Then
                    If dv(0)("FillerQty").ToString = "" Then dv(0)("FillerQty") = 0
                Else
                    dv(0)("FillerQty") = 0
                End If
                txtFillerQty.Text = dv(0)("FillerQty")
                ' This state is replaced further down, where the same column is trimmed and
                ' compared with True.
                chkIgnoreLayerPanel.Checked = Utilities.CheckNull(dv(0)("IgnorePanel"), rcMiscFunctions.clsUtility.nVarType.nvBoolean)
                chkStartLongSide.Checked = Utilities.CheckNull(dv(0)("StartPointLong"), rcMiscFunctions.clsUtility.nVarType.nvBoolean)
                ' These three options are cleared so that the `Backside` code chosen below sets at
                ' most one of them.
                optNestPart.Checked = False
                optCodeAsSinglePart.Checked = False
                optHasBacksideMacro.Checked = False
                chkUseShapeDonePart.Checked = Utilities.CheckNull(dv(0)("ShapeDone"), rcMiscFunctions.clsUtility.nVarType.nvBoolean)
                chkRotatePart.Checked = Utilities.CheckNull(dv(0)("RotatePart"), rcMiscFunctions.clsUtility.nVarType.nvBoolean)
                txtRotateAngle.Text = Utilities.CheckNull(dv(0)("RotateAngle"), rcMiscFunctions.clsUtility.nVarType.nvString)
                ' A rotate angle of -1 turns on both mirror and rotate. The Mirror column is
                ' applied later in this method and replaces the mirror state set here. Text that
                ' is not numeric is skipped by this comparison.
                If IsNumeric(txtRotateAngle.Text) AndAlso txtRotateAngle.Text = -1 Then
                    chkMirror.Checked = True
                    chkRotatePart.Checked = True
                End If
                cboNestRotations.Text = Utilities.CheckNull(dv(0)("NestPartRotation"), rcMiscFunctions.clsUtility.nVarType.nvString)
                txtGenLabel1.Text = Utilities.CheckNull(dv(0)("LabelInfo1"), rcMiscFunctions.clsUtility.nVarType.nvString)
                txtGenLabel2.Text = Utilities.CheckNull(dv(0)("LabelInfo2"), rcMiscFunctions.clsUtility.nVarType.nvString)
                txtGenLabel3.Text = Utilities.CheckNull(dv(0)("LabelInfo3"), rcMiscFunctions.clsUtility.nVarType.nvString)
                txtGenLabel4.Text = Utilities.CheckNull(dv(0)("LabelInfo4"), rcMiscFunctions.clsUtility.nVarType.nvString)
                txtGenLabel5.Text = Utilities.CheckNull(dv(0)("LabelInfo5"), rcMiscFunctions.clsUtility.nVarType.nvString)
                txtGenLabel6.Text = Utilities.CheckNull(dv(0)("LabelInfo6"), rcMiscFunctions.clsUtility.nVarType.nvString)
                txtGenLabel7.Text = Utilities.CheckNull(dv(0)("LabelInfo7"), rcMiscFunctions.clsUtility.nVarType.nvString)
                txtGenLabel8.Text = Utilities.CheckNull(dv(0)("LabelInfo8"), rcMiscFunctions.clsUtility.nVarType.nvString)
                chkInheritLabelData.Checked = Utilities.CheckNull(dv(0)("InheritLabelData"), rcMiscFunctions.clsUtility.nVarType.nvBoolean)
                txtGenRecXDim.Text = Utilities.CheckNull(dv(0)("XDim"), rcMiscFunctions.clsUtility.nVarType.nvBoolean)
                txtGenRecYDim.Text = Utilities.CheckNull(dv(0)("YDim"), rcMiscFunctions.clsUtility.nVarType.nvBoolean)
                txtGenRecZDim.Text = Utilities.CheckNull(dv(0)("ZDim"), rcMiscFunctions.clsUtility.nVarType.nvBoolean)

                If Utilities.AllTrim(dv(0)("IgnorePanel")) <> True Then
                    chkIgnoreLayerPanel.Checked = False
                Else
                    chkIgnoreLayerPanel.Checked = True
                End If

                If dv(0)("ManualOrgin") = "MANUAL ORIGIN" Then chkManualOriginPart.Checked = True Else chkManualOriginPart.Checked = False
                If dv(0)("ManualOrgin") = "MANUAL ORIGIN" Then
                    ' With a manual origin, `Backside` codes 1, 2 and 3 map to nest, single part
                    ' and backside macro. Other codes leave all three cleared.
                    Select Case Utilities.AllTrim(dv(0)("Backside"))
                        Case "1"
                            optNestPart.Checked = True
                        Case "2"
                            optCodeAsSinglePart.Checked = True
                        Case "3"
                            optHasBacksideMacro.Checked = True
                    End Select

                Else
                    ' Without a manual origin, the same codes mean different options. For example,
                    ' "1" selects the backside macro here but nest above, and "0" selects nest.
                    ' Only code "2" also enables the knowledge tab.
                    Select Case Utilities.AllTrim(dv(0)("Backside"))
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

                ' Nest and both parts have their knowledge settings disabled, after any enabling
                ' done by code "2".
                If optNestPart.Checked = True Or optBoth.Checked Then DisablePartKnowledge()
                ' These reads take row 0 of `Data.dvPartRecords` directly rather than through
                ' `dv`. They match the loaded part only while that view carries the GUID filter
                ' set above.
                cboKnowledges_prim.Text = Data.dvPartRecords(0)("KnowDrawPrim")
                cboDoitFiles_prim.Text = Data.dvPartRecords(0)("DOITFilePrimary")
                cboPosts_prim.Text = Data.dvPartRecords(0)("PostPrim")
                chkInherit_Know_prim.Checked = Utilities.CheckNull(Data.dvPartRecords(0)("InheritPrimKnow"), rcMiscFunctions.clsUtility.nVarType.nvBoolean)
                chkInherit_Doit_prim.Checked = Utilities.CheckNull(Data.dvPartRecords(0)("InheritPrimDOIT"), rcMiscFunctions.clsUtility.nVarType.nvBoolean)
                chkInherit_Post_prim.Checked = Utilities.CheckNull(Data.dvPartRecords(0)("InheritPrimPost"), rcMiscFunctions.clsUtility.nVarType.nvBoolean)

                cboKnowledges_sec.Text = Data.dvPartRecords(0)("KnowDrawSec")
                cboDoitFiles_sec.Text = Data.dvPartRecords(0)("DOITFileSecondary")
                cboPosts_sec.Text = Data.dvPartRecords(0)("PostSec")
                chkInherit_Know_sec.Checked = Utilities.CheckNull(Data.dvPartRecords(0)("InheritSecKnow"), rcMiscFunctions.clsUtility.nVarType.nvBoolean)
                chkInherit_Doit_sec.Checked = Utilities.CheckNull(Data.dvPartRecords(0)("InheritSecDOIT"), rcMiscFunctions.clsUtility.nVarType.nvBoolean)
                chkInherit_Post_sec.Checked = Utilities.CheckNull(Data.dvPartRecords(0)("InheritSecPost"), rcMiscFunctions.clsUtility.nVarType.nvBoolean)

                chkMirror.Checked = Utilities.CheckNull(Data.dvPartRecords(0)("Mirror"), rcMiscFunctions.clsUtility.nVarType.nvBoolean)
                cboMirrorAxis.SelectedIndex = Utilities.CheckNull(Data.dvPartRecords(0)("MirrorType"), rcMiscFunctions.clsUtility.nVarType.nvBoolean)
            End If
            dv = Nothing
        Catch ex As Exception
            ' Controls filled before the failure keep their values. The message asks the user to
            ' check every property before saving.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, Reflection.MethodInfo.GetCurrentMethod.Name, "", "There was an error while loading this part.  The properties may not be set correctly.  Confirm and adjust all part properties and press OK to save the changes.")
        End Try
    End Sub

    ''' <summary>
    ''' Sets fifteen labels from the first captions row. An empty view or a missing column stops at
    ''' that label: earlier labels keep their new captions, and later ones keep their existing text.
    ''' </summary>
    Private Sub LoadLabelCaptions()
        Try
            lblPartName.Text = Data.dvLabelCaptions(0)("PARTNAME")
            lblPartMaterial.Text = Data.dvLabelCaptions(0)("PartMaterial")
            lblPartQty.Text = Data.dvLabelCaptions(0)("Quantity")
            lblXDim.Text = Data.dvLabelCaptions(0)("XDIM")
            lblYDim.Text = Data.dvLabelCaptions(0)("YDIM")
            lblZDim.Text = Data.dvLabelCaptions(0)("ZDIM")
            lblPartDesc.Text = Data.dvLabelCaptions(0)("PartDesc")
            lblJobInfo1.Text = Data.dvLabelCaptions(0)("JobInfo1")
            lblJobInfo2.Text = Data.dvLabelCaptions(0)("JobInfo2")
            lblJobInfo3.Text = Data.dvLabelCaptions(0)("JobInfo3")
            lblJobInfo4.Text = Data.dvLabelCaptions(0)("JobInfo4")
            lblJobInfo5.Text = Data.dvLabelCaptions(0)("JobInfo5")
            lblJobInfo6.Text = Data.dvLabelCaptions(0)("JobInfo6")
            lblJobInfo7.Text = Data.dvLabelCaptions(0)("JobInfo7")
            lblJobInfo8.Text = Data.dvLabelCaptions(0)("JobInfo8")
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
#End Region

End Class
