' Handles part of the main expert form: context-menu clicks that show or hide parts-grid columns,
' the toolbar button that creates a job and opens the wizard on it, and the routines that pass
' control, menu and toolbar captions through GetText. The job button runs Data.AddJob,
' Data.SaveJobRecords, the wizard and the list reloads in that order, then reselects the new job
' by its key. Caption setting walks the control tree recursively and relabels the menus and
' context menus once, guarded by the form's oneTime flag. GetText returns the caption it is given,
' so captions keep their designer text.
Imports System.Data.OleDb
Imports System.Reflection.Assembly
Imports VB = Microsoft.VisualBasic

Imports rcMiscFunctions.Non_SQL
Imports telvoDex.SQL
Imports rcNetLock
Imports rcVersion.Versioning
Imports rcCloudHook

Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win



Imports System.Net.WebRequestMethods
Imports rcIWDataCollection.clsIWFunctions

Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

#Region "Classes & _"

#End Region 'Classes & _

#Region "Event Procedures"

    Private Sub cmnuDgParts_Columns_ManualOrigin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDgParts_Columns_ManualOrigin.Click
        ' Visibility copies the menu item's Checked state as read at click time. The column key
        ' must match the grid's column name exactly as written here.
        dgParts.Columns("ManualOrgin").Visible = cmnuDgParts_Columns_ManualOrigin.Checked
    End Sub

    Private Sub cmnuDgParts_Columns_NestAndCodeAsSinglePart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDgParts_Columns_NestAndCodeAsSinglePart.Click
        dgParts.Columns("NestAndCodeAsSinglePart").Visible = cmnuDgParts_Columns_NestAndCodeAsSinglePart.Checked
    End Sub

    Private Sub cmnuDgParts_Columns_NestPart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDgParts_Columns_NestPart.Click
        dgParts.Columns("NestPart").Visible = cmnuDgParts_Columns_NestPart.Checked
    End Sub

    Private Sub cmnuDgParts_Columns_CodeAsSinglePart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDgParts_Columns_CodeAsSinglePart.Click
        dgParts.Columns("CodeAsSinglePart").Visible = cmnuDgParts_Columns_CodeAsSinglePart.Checked
    End Sub

    Private Sub cmnuDgParts_Columns_HasBacksideMacro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDgParts_Columns_HasBacksideMacro.Click
        dgParts.Columns("HasBacksideMacro").Visible = cmnuDgParts_Columns_HasBacksideMacro.Checked
    End Sub

    Private Sub cmnuDgParts_Columns_ShapeDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDgParts_Columns_ShapeDone.Click
        dgParts.Columns("ShapeDone").Visible = cmnuDgParts_Columns_ShapeDone.Checked
    End Sub

#Region "TSB"

    ''' <summary>
    ''' Creates a job in the current folder level, lets the wizard fill it in, then refreshes the
    ''' job, knowledge and doit views and selects the new job.
    ''' </summary>
    Private Sub tsbJobWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbJobWizard.Click
        Dim intPos As Integer
        Dim frmWZ As New CNCWizard.frmWizard
        ' Add the new job via the function. This will tell us the
        ' position of the new record in the array.
        Dim arrReturn() As String = Split(Data.AddJob(arrayFolderLevels(mintArrayIndex), False), "|")

        ' The new record is added and saved before the wizard is shown.
        Data.SaveJobRecords()
        ' Fire up the wizard.
        frmWZ.ShowMe(arrReturn(1))

        ' The lists are reloaded after the wizard so the new job and any related knowledge or doit
        ' rows appear before the selection search below runs.
        LoadlvJobsData(arrayFolderLevels(mintArrayIndex), False)
        LoadKnowledges()
        LoadDoits()
        ' Now select the job.
        For intPos = 0 To lvJobs.Items.Count - 1
            ' Column 3 of each list row holds the job key returned by AddJob. Only the first match
            ' is selected and scrolled into view. If no row matches, nothing is selected.
            If lvJobs.Items(intPos).SubItems(3).Text = arrReturn(1) Then
                lvJobs.Items(intPos).Selected = True
                lvJobs.EnsureVisible(intPos)
                Exit For
            End If
        Next intPos
        ' Dispose the form
        frmWZ.Dispose()
    End Sub

#End Region ' TSB

#End Region 'Event Procedures

#Region "Functions & Subroutines"

#Region "Screen Modifications"

    ' ReSharper disable RedundantNameQualifier
    Public Sub SetControlText(ByVal cntrl As Control)
        ' A control is relabelled only if its name starts with one of these prefixes. VB.Left
        ' returns the whole name when it is shorter than the requested length, so a name such as
        ' "gb" still matches.
        If VB.Left(cntrl.Name, 3) = "lbl" Or _
           VB.Left(cntrl.Name, 3) = "btn" Or _
           VB.Left(cntrl.Name, 3) = "mnu" Or _
           VB.Left(cntrl.Name, 4) = "cmnu" Or _
           VB.Left(cntrl.Name, 3) = "opt" Or _
           VB.Left(cntrl.Name, 3) = "chk" Or _
           VB.Left(cntrl.Name, 2) = "gb" Or _
           VB.Left(cntrl.Name, 3) = "tsb" Then

            cntrl.Text = GetText(cntrl.Name, cntrl.Text, modStartUp.Data.Defaults.LanguageId)
        End If
        ' Each child is visited. Children that contain controls are recursed into first, so the
        ' whole tree is covered. A container whose name matches a prefix goes through GetText
        ' twice: once as the root of its own call and once in its parent's loop.
        For Counter1 As Integer = 0 To cntrl.Controls.Count - 1
            If cntrl.Controls(Counter1).Controls.Count > 0 Then
                SetControlText(cntrl.Controls(Counter1))
            End If
            If VB.Left(cntrl.Controls(Counter1).Name, 3) = "lbl" Or _
               VB.Left(cntrl.Controls(Counter1).Name, 3) = "btn" Or _
               VB.Left(cntrl.Controls(Counter1).Name, 3) = "mnu" Or _
               VB.Left(cntrl.Controls(Counter1).Name, 4) = "cmnu" Or _
               VB.Left(cntrl.Controls(Counter1).Name, 3) = "opt" Or _
               VB.Left(cntrl.Controls(Counter1).Name, 3) = "chk" Or _
               VB.Left(cntrl.Controls(Counter1).Name, 2) = "gb" Or _
               VB.Left(cntrl.Controls(Counter1).Name, 3) = "tsb" Then

                cntrl.Controls(Counter1).Text = GetText(cntrl.Controls(Counter1).Name, cntrl.Controls(Counter1).Text, modStartUp.Data.Defaults.LanguageId)
            End If
        Next Counter1


        ' The menu block runs only in the first call that reaches this point while oneTime is
        ' True. Because children are recursed into before this point, that can be a nested call
        ' rather than the outermost one. Every later call, recursive or not, skips it.
        If Me.oneTime Then 'we dont change the SubNames every time!
            Me.oneTime = False

            For Counter1 As Integer = 0 To mnuFile.DropDownItems.Count - 1
                ' Items whose first four characters, uppercased, are "TOOL" keep their text. For
                ' example, "ToolStripSeparator1" gives "TOOL" and is skipped, while "mnuFileOpen"
                ' gives "MNUF" and is relabelled. Only the direct drop-down items of each menu are
                ' visited, not deeper submenus.
                If VB.Left(mnuFile.DropDownItems.Item(Counter1).Name, 4).ToUpper <> "TOOL" Then
                    mnuFile.DropDownItems.Item(Counter1).Text = GetText(mnuFile.DropDownItems.Item(Counter1).Name, mnuFile.DropDownItems.Item(Counter1).Text, modStartUp.Data.Defaults.LanguageId)
                End If
            Next Counter1

            For Counter1 As Integer = 0 To mnuTools.DropDownItems.Count - 1
                If VB.Left(mnuTools.DropDownItems.Item(Counter1).Name, 4).ToUpper <> "TOOL" Then
                    mnuTools.DropDownItems.Item(Counter1).Text = GetText(mnuTools.DropDownItems.Item(Counter1).Name, mnuTools.DropDownItems.Item(Counter1).Text, modStartUp.Data.Defaults.LanguageId)
                End If
            Next Counter1

            For Counter1 As Integer = 0 To mnuIW.DropDownItems.Count - 1
                If VB.Left(mnuIW.DropDownItems.Item(Counter1).Name, 4).ToUpper <> "TOOL" Then
                    mnuIW.DropDownItems.Item(Counter1).Text = GetText(mnuIW.DropDownItems.Item(Counter1).Name, mnuIW.DropDownItems.Item(Counter1).Text, modStartUp.Data.Defaults.LanguageId)
                End If
            Next Counter1


            For Counter1 As Integer = 0 To mnuHelp.DropDownItems.Count - 1
                If VB.Left(mnuHelp.DropDownItems.Item(Counter1).Name, 4).ToUpper <> "TOOL" Then
                    mnuHelp.DropDownItems.Item(Counter1).Text = GetText(mnuHelp.DropDownItems.Item(Counter1).Name, mnuHelp.DropDownItems.Item(Counter1).Text, modStartUp.Data.Defaults.LanguageId)
                End If
            Next Counter1

            ' The main toolbar is handled inside the one-time block, so its tooltips are also set
            ' only once.
            SetTextAndToolTipsForTSMain()

            ' The context menus below use the same "TOOL" name filter as the menu bar loops above.
            For Counter1 As Integer = 0 To ContextMenuStrip1.Items.Count - 1
                If VB.Left(ContextMenuStrip1.Items.Item(Counter1).Name, 4).ToUpper <> "TOOL" Then
                    ContextMenuStrip1.Items.Item(Counter1).Text = GetText(ContextMenuStrip1.Items.Item(Counter1).Name, ContextMenuStrip1.Items.Item(Counter1).Text, modStartUp.Data.Defaults.LanguageId)
                End If
            Next Counter1

            For Counter1 As Integer = 0 To cmnuDgParts.Items.Count - 1
                If VB.Left(cmnuDgParts.Items.Item(Counter1).Name, 4).ToUpper <> "TOOL" Then
                    cmnuDgParts.Items.Item(Counter1).Text = GetText(cmnuDgParts.Items.Item(Counter1).Name, cmnuDgParts.Items.Item(Counter1).Text, modStartUp.Data.Defaults.LanguageId)
                End If
            Next Counter1

            For Counter1 As Integer = 0 To cmnuDoits.Items.Count - 1
                If VB.Left(cmnuDoits.Items.Item(Counter1).Name, 4).ToUpper <> "TOOL" Then
                    cmnuDoits.Items.Item(Counter1).Text = GetText(cmnuDoits.Items.Item(Counter1).Name, cmnuDoits.Items.Item(Counter1).Text, modStartUp.Data.Defaults.LanguageId)
                End If
            Next Counter1

            For Counter1 As Integer = 0 To cmnuDynVars.Items.Count - 1
                If VB.Left(cmnuDynVars.Items.Item(Counter1).Name, 4).ToUpper <> "TOOL" Then
                    cmnuDynVars.Items.Item(Counter1).Text = GetText(cmnuDynVars.Items.Item(Counter1).Name, cmnuDynVars.Items.Item(Counter1).Text, modStartUp.Data.Defaults.LanguageId)
                End If
            Next Counter1

            For Counter1 As Integer = 0 To cmnuKnowledges.Items.Count - 1
                If VB.Left(cmnuKnowledges.Items.Item(Counter1).Name, 4).ToUpper <> "TOOL" Then
                    cmnuKnowledges.Items.Item(Counter1).Text = GetText(cmnuKnowledges.Items.Item(Counter1).Name, cmnuKnowledges.Items.Item(Counter1).Text, modStartUp.Data.Defaults.LanguageId)
                End If
            Next Counter1

            For Counter1 As Integer = 0 To cmnuKnowledgesSec.Items.Count - 1
                If VB.Left(cmnuKnowledgesSec.Items.Item(Counter1).Name, 4).ToUpper <> "TOOL" Then
                    cmnuKnowledgesSec.Items.Item(Counter1).Text = GetText(cmnuKnowledgesSec.Items.Item(Counter1).Name, cmnuKnowledgesSec.Items.Item(Counter1).Text, modStartUp.Data.Defaults.LanguageId)
                End If
            Next Counter1

            For Counter1 As Integer = 0 To cmnuLogEntries.Items.Count - 1
                If VB.Left(cmnuLogEntries.Items.Item(Counter1).Name, 4).ToUpper <> "TOOL" Then
                    cmnuLogEntries.Items.Item(Counter1).Text = GetText(cmnuLogEntries.Items.Item(Counter1).Name, cmnuLogEntries.Items.Item(Counter1).Text, modStartUp.Data.Defaults.LanguageId)
                End If
            Next Counter1

            For Counter1 As Integer = 0 To cmnuMaterials.Items.Count - 1
                If VB.Left(cmnuMaterials.Items.Item(Counter1).Name, 4).ToUpper <> "TOOL" Then
                    cmnuMaterials.Items.Item(Counter1).Text = GetText(cmnuMaterials.Items.Item(Counter1).Name, cmnuMaterials.Items.Item(Counter1).Text, modStartUp.Data.Defaults.LanguageId)
                End If
            Next Counter1
        End If
    End Sub
    ' ReSharper restore RedundantNameQualifier

    Private Sub SetTextAndToolTipsForTSMain()
        ' Uses the same "TOOL" name filter as the menus, and also sets a tooltip for each kept
        ' item.
        For Counter1 As Integer = 0 To tsMain.Items.Count - 1
            If VB.Left(tsMain.Items.Item(Counter1).Name, 4).ToUpper <> "TOOL" Then
                tsMain.Items.Item(Counter1).Text = GetText(tsMain.Items.Item(Counter1).Name, tsMain.Items.Item(Counter1).Text, modStartUp.Data.Defaults.LanguageId)
                ' The tooltip key is the item name with "tt" in front, for example "tsbJobWizard"
                ' gives "tttsbJobWizard". An empty string is passed as the default text.
                tsMain.Items.Item(Counter1).ToolTipText = GetToolTip("tt" + tsMain.Items.Item(Counter1).Name, "", modStartUp.Data.Defaults.LanguageId)
            End If
        Next Counter1
    End Sub
    ''' <summary>
    ''' Returns txt unchanged. The control name and language id are accepted but do not affect the
    ''' result, so every caller keeps the text it passed in.
    ''' </summary>
    Private Function GetText(ByVal cntrl As String, ByVal txt As String, ByVal intLangId As Integer) As String
        Return txt
    End Function

    ''' <summary>
    ''' Calls CreateReport, then RunLocal, in that order.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        CreateReport()
        RunLocal()

    End Sub

    Private Sub RunLocal()
    End Sub

#End Region 'Screen Modifications

#End Region 'Functions & Subroutines


End Class
