' Sets up and tears down the main expert form. On load it copies two plotter configuration files
' into each matching CAD profile and install folder it finds, shows a splash screen, and loads the
' job list. It then restores window and grid sizes from the system-defaults row, applies language
' text and a saved toolbar order, and arms Timer1 for bounce or command-line runs. On close it
' saves job data, writes the sizes and toolbar order back, and closes the data connection. The
' size columns and the "Mac2Code/Buttons/Order" setting are shared by Load and FormClosing, so a
' name changed on one side must change on the other. ShowMe filters the job and part views to one
' job GUID before showing the form and can submit that job.
Imports System.Reflection
Imports rcAcad2008.ACAD2008
Imports rcAcad2009.ACAD2009
Imports rcAcad2010.ACAD2010
Imports rcAcad2011.ACAD2011
Imports rcAcad2012.Acad2012

Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The order of steps matters. Plotter files are copied before the splash dialog, and
    ''' LoadControls runs before the command line is processed. The defaults row, grids and toolbar
    ''' are set up after that, and bExit is only acted on at the very end through Timer1.
    ''' </summary>
    Private Sub frmMainExpert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tmGarbage.Start()

        mnuIW_Excel.Visible = False
        mnuIW_Comma.Text = "&Comma-delimited and Excel"

        ' Check to see if the Plotters folder exists.  If not create it and copy the pc3 files to it.
        Dim acadFolders() As String
        ' The roaming application-data pass looks one level under its Autodesk folder for product
        ' folders whose names start with AUTO or MECH. It then looks one level further for release
        ' folders that have an enu subfolder, and copies both .pc3 files into enu\Plotters,
        ' creating that folder if needed.
        Dim tmpAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Try
            If My.Computer.FileSystem.DirectoryExists(tmpAppData & "\Autodesk") = True Then
                For Each subFolder As String In My.Computer.FileSystem.GetDirectories(tmpAppData & "\Autodesk")
                    acadFolders = subFolder.Split("\")
                    ' Length > 4 guards the Substring(0, 4) call. A folder named exactly "AUTO"
                    ' has four characters, fails the strict test and is skipped.
                    If acadFolders(acadFolders.Length - 1).Length > 4 Then
                        If acadFolders(acadFolders.Length - 1).Substring(0, 4).ToUpper = "AUTO" Or acadFolders(acadFolders.Length - 1).Substring(0, 4).ToUpper = "MECH" Then
                            For Each subsubfolder As String In My.Computer.FileSystem.GetDirectories(subFolder)
                                If My.Computer.FileSystem.DirectoryExists(subsubfolder & "\enu") Then
                                    If My.Computer.FileSystem.DirectoryExists(subsubfolder & "\enu\Plotters") = False Then
                                        My.Computer.FileSystem.CreateDirectory(subsubfolder & "\enu\Plotters")
                                    End If
                                    ' Only this pass checks that both source files exist. If
                                    ' either is missing, the user is told and End terminates the
                                    ' whole application at once, so nothing after this point in
                                    ' Load runs.
                                    If My.Computer.FileSystem.FileExists("C:\JalreMex\Plotters\Zalrelio ZALNENIX DWF.pc3") = True And My.Computer.FileSystem.FileExists("C:\JalreMex\Plotters\ZALRELIO_PDF.pc3") = True Then
                                        ' Overwrite is True, so every launch replaces any existing
                                        ' copy with the current source file.
                                        My.Computer.FileSystem.CopyFile("C:\JalreMex\Plotters\Zalrelio ZALNENIX DWF.pc3", subsubfolder & "\enu\Plotters\Zalrelio ZALNENIX DWF.pc3", True)
                                        My.Computer.FileSystem.CopyFile("C:\JalreMex\Plotters\ZALRELIO_PDF.pc3", subsubfolder & "\enu\Plotters\ZALRELIO_PDF.pc3", True)
                                    Else
                                        MessageBox.Show("The plotter files are missing from JalreMex Automation Suite." & vbNewLine & _
                                                        vbNewLine & _
                                                        "Insert the installation disk and navigate to the Plotters folder using My Computer (aka Windows Explorer)." & vbNewLine & _
                                                        vbNewLine & _
                                                        "Copy the two plotter files to C:\JalreMex\Plotters.  The files are named: " & vbNewLine & _
                                                        Chr(9) & "Zalrelio ZALNENIX DWF.pc3" & vbNewLine & _
                                                        Chr(9) & "ZALRELIO_PDF.pc3", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        End
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' The "1 - " caption prefix tells this failure apart from the local pass below. An
            ' exception ends this pass at the failing folder, so later folders get no copy.
            MessageBox.Show("Automation was unable to automatically copy the required plotter files to the user's folder." & vbNewLine & _
                            vbNewLine & _
                            "Automation failed to copy the following files: " & vbNewLine & _
                            "C:\JalreMex\Plotters\Zalrelio ZALNENIX DWF.pc3" & vbNewLine & _
                            "C:\JalreMex\Plotters\ZALRELIO_PDF.pc3" & vbNewLine & _
                            vbNewLine & _
                            "Those files need to be copied to CAD system's folder of the user's folder.  An example of this is: " & vbNewLine & _
                            vbNewLine & _
                            "C:\users\jdoe\roaming\Autodesk\AutoCAD 2009\R17.2\enu\plotters", "1 - " & MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Try
            ' This repeats the same walk for the local application-data tree, but without the
            ' existence check. A missing source file therefore throws here and is reported under
            ' the "2 - " caption instead of ending the program.
            tmpAppData = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            If My.Computer.FileSystem.DirectoryExists(tmpAppData & "\Autodesk") = True Then
                For Each subFolder As String In My.Computer.FileSystem.GetDirectories(tmpAppData & "\Autodesk")
                    acadFolders = subFolder.Split("\")
                    If acadFolders(acadFolders.Length - 1).Length > 4 Then
                        If acadFolders(acadFolders.Length - 1).Substring(0, 4).ToUpper = "AUTO" Or acadFolders(acadFolders.Length - 1).Substring(0, 4).ToUpper = "MECH" Then
                            For Each subsubfolder As String In My.Computer.FileSystem.GetDirectories(subFolder)
                                If My.Computer.FileSystem.DirectoryExists(subsubfolder & "\enu") Then
                                    If My.Computer.FileSystem.DirectoryExists(subsubfolder & "\enu\Plotters") = False Then
                                        My.Computer.FileSystem.CreateDirectory(subsubfolder & "\enu\Plotters")
                                    End If
                                    My.Computer.FileSystem.CopyFile("C:\JalreMex\Plotters\Zalrelio ZALNENIX DWF.pc3", subsubfolder & "\enu\Plotters\Zalrelio ZALNENIX DWF.pc3", True)
                                    My.Computer.FileSystem.CopyFile("C:\JalreMex\Plotters\ZALRELIO_PDF.pc3", subsubfolder & "\enu\Plotters\ZALRELIO_PDF.pc3", True)
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("Automation was unable to automatically copy the required plotter files to the user's folder." & vbNewLine & _
                            vbNewLine & _
                            "Automation failed to copy the following files: " & vbNewLine & _
                            "C:\JalreMex\Plotters\Zalrelio ZALNENIX DWF.pc3" & vbNewLine & _
                            "C:\JalreMex\Plotters\ZALRELIO_PDF.pc3" & vbNewLine & _
                            vbNewLine & _
                            "Those files need to be copied to CAD system's folder of the user's folder.  An example of this is: " & vbNewLine & _
                            vbNewLine & _
                            "C:\users\jdoe\roaming\Autodesk\AutoCAD 2009\R17.2\enu\plotters", "2 - " & MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Try
            ' In the Program Files pass, install folders are matched by name prefix and the files
            ' go straight into their Plotters subfolder. Any failure here is swallowed with no
            ' message.
            tmpAppData = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            For Each subFolder As String In My.Computer.FileSystem.GetDirectories(tmpAppData)
                acadFolders = subFolder.Split("\")
                ' Names of 18 or more characters are only compared with MECHANICAL DESKTOP, and
                ' shorter names are only compared with AUTOCAD. For example, "AutoCAD 2009" has 12
                ' characters, takes the Else branch and matches.
                If acadFolders(acadFolders.Length - 1).Length > 17 Then
                    If acadFolders(acadFolders.Length - 1).Substring(0, 18).ToUpper = "MECHANICAL DESKTOP" Then
                        My.Computer.FileSystem.CopyFile("C:\JalreMex\Plotters\Zalrelio ZALNENIX DWF.pc3", subFolder & "\Plotters\Zalrelio ZALNENIX DWF.pc3", True)
                        My.Computer.FileSystem.CopyFile("C:\JalreMex\Plotters\ZALRELIO_PDF.pc3", subFolder & "\Plotters\ZALRELIO_PDF.pc3", True)
                    End If
                Else
                    ' Length > 6 guards the Substring(0, 7) call on short folder names.
                    If acadFolders(acadFolders.Length - 1).Length > 6 Then
                        If acadFolders(acadFolders.Length - 1).Substring(0, 7).ToUpper = "AUTOCAD" Then
                            My.Computer.FileSystem.CopyFile("C:\JalreMex\Plotters\Zalrelio ZALNENIX DWF.pc3", subFolder & "\Plotters\Zalrelio ZALNENIX DWF.pc3", True)
                            My.Computer.FileSystem.CopyFile("C:\JalreMex\Plotters\ZALRELIO_PDF.pc3", subFolder & "\Plotters\ZALRELIO_PDF.pc3", True)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

        ' If the work folder cannot be made current, the error is ignored and the process keeps
        ' its existing current directory.
        Try : IO.Directory.SetCurrentDirectory("C:\zalrelio_work") : Catch ex As Exception : End Try
        ' These two tabs are removed on every load, so they never appear in this form.
        TabControl1.TabPages.Remove(tpLabelDesigner)
        TabControl1.TabPages.Remove(tpMisc)

        ' ShowDialog blocks until the splash form closes, so the rest of Load waits for it.
        newFrmSplash = New frmSplashScreen()
        newFrmSplash.ShowDialog()

        LoadLabelCaptions()

        ' False is passed for bSave, which LoadControls does not read.
        LoadControls(False)
        Dim bExit As Boolean = False

        ' A first argument other than "bounce" or "0" processes the command line and releases the
        ' license straight away. The form stays open until Timer1 is started with bExit at the end
        ' of setup.
        If Not My.Application.CommandLineArgs Is Nothing AndAlso My.Application.CommandLineArgs.Count > 0 Then
            If My.Application.CommandLineArgs(0) <> "bounce" And My.Application.CommandLineArgs(0) <> "0" Then
                ProcessCommandLine("")
                ReleaseLicense()
                bExit = True
            End If
        End If

        Try
            Dim dr As DataRowView
            ' Row 0 of the system-defaults view holds the saved layout. Each column is applied
            ' only when it is not DBNull, and only the splitter width falls back to 390. If the
            ' view is empty, Item(0) throws and every step below is skipped.
            dr = Data.dvSystemDefaults.Item(0)
            If Not IsDBNull(dr("WindowWidth")) Then
                frmMDIMain.Width = dr("WindowWidth")
            End If
            If Not IsDBNull(dr("SplitContainerDistance")) Then
                Panel5.Width = dr("SplitContainerDistance")
            Else
                Panel5.Width = 390
            End If

            If Not IsDBNull(dr("WindowHeight")) Then
                frmMDIMain.Height = dr("WindowHeight")
            End If

            If Not IsDBNull(dr("lvJobsHeight")) Then
                newFrmMain.lvJobs.Height = dr("lvJobsHeight")
            End If

            If Not IsDBNull(dr("dgPartsHeight")) Then
                newFrmMain.dgParts.Height = dr("dgPartsHeight")
            End If

            bTmpPreview = True
            ' Materials are sorted by description before LoadCombos fills the combo boxes.
            Data.dvMaterials.Sort = "MatDesc ASC"
            FormatDgParts()
            FormatDynamicVars()
            FormatDgTaggedVars()
            FormatDgLogEntries()
            LoadCombos()

            ' The job records are copied to a new table, and every row is then deleted through its
            ' view. This leaves dvBatchJobRecords with the job columns but no rows. Deleting from
            ' the last index down keeps the remaining indices valid as rows leave the view.
            dtBatchJobRecords = Data.dvJobRecords.ToTable
            dvBatchJobRecords.Table = dtBatchJobRecords
            For i As Integer = dvBatchJobRecords.Count - 1 To 0 Step -1
                dvBatchJobRecords.Delete(i)
            Next


            ' When the first outside layer has no Priority, every row is numbered in current view
            ' order (0, 1, 2, ...) and saved once. Sorting by Priority afterwards keeps that same
            ' order.
            If Data.dvOutsideLayers.Count > 0 Then
                If IsDBNull(Data.dvOutsideLayers.Item(0).Item("Priority")) Then
                    For i As Integer = 0 To Data.dvOutsideLayers.Count - 1
                        Data.dvOutsideLayers.Item(i).Item("Priority") = i
                    Next
                    Data.SaveOutsideLayer()
                End If
                Data.dvOutsideLayers.Sort = "Priority"
            End If

            Me.Refresh()

            ' A LanguageId above 1 replaces the text of controls, menus, tabs, grid headers and
            ' section captions. Otherwise only the main toolbar text and tooltips are set.
            ' SetToolTips runs in both cases.
            If Data.Defaults.LanguageId > 1 Then
                'MULTI-LANGUAGE CODE START
                SetControlText(Me)
                SetMenuText()
                SetTabControlText()
                SetDgPartsText()          ' the col headers
                SetDgDynamicVarsText()    ' the col headers
                SetDgTaggedVarsText()     ' the col headers
                SetDgLogEntriesText()     ' the col headers
                SetControlsText()         ' the horizontal section captions

                Me.Refresh()
                'MULTI-LANGUAGE CODE END
            Else
                SetTextAndToolTipsForTSMain()
            End If
            SetToolTips(Me)


            ' The advanced nesting tab stays only when the key file exists on this machine.
            If Not My.Computer.FileSystem.FileExists("C:\anest\radan.key") Then
                TabControl1.TabPages.RemoveByKey("tpAdvancedNesting")
            End If

            ' The default "1" means no order was saved, so the designer order stays. Otherwise the
            ' comma list written by FormClosing rebuilds tsMain, and names not listed below are
            ' dropped. A saved "tsbRunJob,tsbCAD" leaves only those two buttons, with Run first.
            Dim sButtonOrder As String = GetSetting("Mac2Code", "Buttons", "Order", "1")
            If sButtonOrder <> "1" Then
                Dim arrLinks As String() = sButtonOrder.Split(",")
                Dim itemCol As ToolStripItemCollection = tsMain.Items
                itemCol.Clear()
                For i As Integer = 0 To arrLinks.Length - 1
                    If arrLinks(i) = "tsbNewFolder" Then
                        ' Each known name maps to its own toolbar item, and repeated names add the
                        ' same item again rather than a copy.
                        itemCol.Add(tsbNewFolder)
                    ElseIf arrLinks(i) = "tsbJobWizard" Then
                        itemCol.Add(tsbJobWizard)
                    ElseIf arrLinks(i) = "tsbNewJob" Then
                        itemCol.Add(tsbNewJob)
                    ElseIf arrLinks(i) = "tsbAddParts" Then
                        itemCol.Add(tsbAddParts)
                    ElseIf arrLinks(i) = "tsbAddAssembly" Then
                        itemCol.Add(tsbAddAssembly)
                    ElseIf arrLinks(i) = "tsbEditPart" Then
                        itemCol.Add(tsbEditPart)
                    ElseIf arrLinks(i) = "tsbEditGeometry" Then
                        itemCol.Add(tsbEditGeometry)
                    ElseIf arrLinks(i) = "tsbDeleteJob" Then
                        itemCol.Add(tsbDeleteJob)
                    ElseIf arrLinks(i) = "tsbDeleteJobPart" Then
                        itemCol.Add(tsbDeleteJobPart)
                    ElseIf arrLinks(i) = "ToolStripSeparator10" Then
                        itemCol.Add(ToolStripSeparator10)
                    ElseIf arrLinks(i) = "tsbCAD" Then
                        itemCol.Add(tsbCAD)
                    ElseIf arrLinks(i) = "tsbTouchAndCut" Then
                        itemCol.Add(tsbTouchAndCut)
                    ElseIf arrLinks(i) = "tsbMaterials" Then
                        itemCol.Add(tsbMaterials)
                    ElseIf arrLinks(i) = "ToolStripSeparator3" Then
                        itemCol.Add(ToolStripSeparator3)
                    ElseIf arrLinks(i) = "tsbOpenResultsFolder" Then
                        itemCol.Add(tsbOpenResultsFolder)
                    ElseIf arrLinks(i) = "tsbRunJob" Then
                        itemCol.Add(tsbRunJob)
                    End If
                Next
            End If

            mnuIW_RenlaRel.Visible = TeakSS
            mnuIW_EltaVex.Visible = EltavexSS

            If My.Application.CommandLineArgs Is Nothing = False AndAlso My.Application.CommandLineArgs.Count > 0 Then

                ' "bounce" followed by a number sets Timer1 to that many seconds, so "bounce 30"
                ' gives 30000 ms. A non-numeric second argument makes CInt throw, and the catch
                ' below reports it.
                If My.Application.CommandLineArgs(0) = "bounce" AndAlso My.Application.CommandLineArgs.Count > 1 Then
                    Timer1.Interval = CInt(My.Application.CommandLineArgs(1)) * 1000
                    Timer1.Start()
                End If

            End If


            ' The combo order is fixed: "None" is index 0, PartDesc is index 1, and JobInfo1 to
            ' JobInfo8 are indices 2 to 9. All of these captions come from row 0 of the label
            ' captions.
            With cboCartControlKeys.Items
                .Add("None")
                .Add(Data.dvLabelCaptions(0)("PartDesc"))
                .Add(Data.dvLabelCaptions(0)("JobInfo1"))
                .Add(Data.dvLabelCaptions(0)("JobInfo2"))
                .Add(Data.dvLabelCaptions(0)("JobInfo3"))
                .Add(Data.dvLabelCaptions(0)("JobInfo4"))
                .Add(Data.dvLabelCaptions(0)("JobInfo5"))
                .Add(Data.dvLabelCaptions(0)("JobInfo6"))
                .Add(Data.dvLabelCaptions(0)("JobInfo7"))
                .Add(Data.dvLabelCaptions(0)("JobInfo8"))
            End With

            ' The CAD session is minimized and hidden once the form is set up.
            My.Application.objAcad.RetroMinimize()
            My.Application.objAcad.HideACAD()


            ' After a command-line run, Timer1 fires 500 ms after setup finishes.
            If bExit = True Then  '10-30-2013
                Timer1.Interval = 500
                Timer1.Start()
            End If


        Catch ex As Exception

            ' Any failure in the setup block lands here. Steps after the failing one are skipped,
            ' but Load still returns normally.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try


    End Sub


    Private Sub frmMainExpert_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Cursor.Current = Cursors.WaitCursor
        ' The network lock is released only in the concurrent-all mode. It is released before the
        ' saves and outside the Try, so it happens even when a save fails.
        If My.Application.SentLoc.DetermineLockLocation = NetLockSys.DefineApp.ConcurrentAll Then
            My.Application.NetworkLock.ReleaseLock()
        End If
        ' Any failure here is reported and skips the remaining saves, the toolbar order and CloseConn.
        Try
            Data.SaveFolderStructure()
            ' False tells the save routine that the call comes from the form closing.
            SaveJobAndRelatedInfo(False) 'false if closing the form
            SaveDGColumnProperties()

            Dim dr As DataRowView
            dr = Data.dvSystemDefaults.Item(0)
            ' These five columns are the ones Load reads back from the same row. They are written
            ' on every close, including the splitter width that Load defaults to 390.
            dr("WindowWidth") = frmMDIMain.Width
            dr("WindowHeight") = frmMDIMain.Height
            dr("lvJobsHeight") = newFrmMain.lvJobs.Height
            dr("dgPartsHeight") = newFrmMain.dgParts.Height
            dr("SplitContainerDistance") = Panel5.Width
            dr = Nothing
            Data.SaveSystemDefaults()

            Dim sButtonOrder As String
            ' Builds the comma list of item names in current toolbar order, with no trailing
            ' comma. For example, three items give "tsbNewJob,tsbCAD,tsbRunJob". With no items the
            ' string stays Nothing.
            For i As Integer = 0 To tsMain.Items.Count - 1
                If i = tsMain.Items.Count - 1 Then
                    sButtonOrder += tsMain.Items(i).Name
                Else
                    sButtonOrder += tsMain.Items(i).Name + ","
                End If

            Next

            ' Saved under the same application, section and key that Load reads. An item only
            ' returns on the next load if its name is one Load recognizes.
            SaveSetting("Mac2Code", "Buttons", "Order", sButtonOrder)

            ' The data connection is closed last, and only when every save above succeeded.
            Data.CloseConn()


        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
        ' The default cursor is restored whether or not the saves failed.
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Resets folder navigation to the job library root. ReDim with upper bound Count gives Count +
    ''' 1 slots, so 3 folder structures give indices 0 to 3, with index 0 as the root "" and
    ''' mintArrayIndex at 0.
    ''' </summary>
    Private Sub LoadControls(ByVal bSave As Boolean)

        arrayFolderLevels = Nothing
        ReDim arrayFolderLevels(Data.dvFolderStructures.Count)


        ' Put server name in title bar
        Dim sServerName As String = SQL.ReturnDefaultServer()
        ' The server name and a dash are shown unless the server is the local default instance.
        ' For example, server "SRV1" and database "Jobs" give "... using database SRV1-Jobs".
        frmMDIMain.Text = MSGBOX_CAPTION & " using database " & IIf(sServerName = ".\RCIMSQLDATA", "", sServerName & "-") & SQL.ReturnDefaultDatabase()
        arrayFolderLevels(0) = ""
        mintArrayIndex = 0
        SetControlsText()
        tslJob.Text = "\Job Library"
        ' The job list is loaded for the root folder, with False passed as its second argument.
        LoadlvJobsData("", False)


        ' The first job is selected only when the list is not empty.
        If lvJobs.Items.Count > 0 Then
            lvJobs.Items.Item(0).Selected = True

        End If

    End Sub

    '---RECALL FROM LAYOUTS - 7/26/2005 - b
    Public Sub ShowMe(ByVal pstrJobGUID As String, ByVal bRunJob As Boolean)
        ' No longer refers to Job Title

        Data.dvJobRecords.RowFilter = "JobGUID = '" & Replace(pstrJobGUID, "'", "''") & "'"
        ' Both this filter and the job filter above double any single quote, so a quote in the
        ' GUID cannot end the filter string early. For example, "a'b" becomes 'a''b'.
        Data.dvPartRecords.RowFilter = "JobGUID = '" & Replace(pstrJobGUID, "'", "''") & "'"

        ' strJobGUID keeps the shown job for other methods of the form.
        strJobGUID = pstrJobGUID

        Me.Show()

        ' The job is submitted only after the form is shown, and a failure is reported without
        ' closing the form.
        If bRunJob = True Then
            Try
                SubmitJobToProcessor("", False)
            Catch ex As Exception
                ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, MethodInfo.GetCurrentMethod.Name, "", "")
            End Try
        End If

    End Sub


End Class
