''' <summary>
''' Tools, Automatic G-Code Scanner: while started, looks through the designated part and/or design
''' folder on each interval for part files (DWG, DXF, SCN) that belong to no job and G-code files
''' (the extension System Settings keeps). A scan that finds any makes one new job at the top of the
''' job library (Data.AddJob) holding the parts (Data.AddPart): DWG and SCN files are moved to System
''' Settings' DWG and SCN folders, DXF files to its DXF folder, G-code files to the job's folder under
''' the G-code folder. A part whose name is already taken in its folder stays where it is.
''' </summary>
Public Class frmGCodeScan_Auto

    Private Sub frmGCodeScan_Auto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtPartFolder.Text = GetSetting("Mac2Code", "GCodeScan", "PartFolder", "")
        txtDesignFolder.Text = GetSetting("Mac2Code", "GCodeScan", "DesignFolder", "")
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowsePart.Click, btnBrowseDesign.Click
        Dim txt As TextBox = If(sender Is btnBrowsePart, txtPartFolder, txtDesignFolder)
        Using dlg As New FolderBrowserDialog With {.SelectedPath = txt.Text}
            If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then txt.Text = dlg.SelectedPath
        End Using
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        SaveSetting("Mac2Code", "GCodeScan", "PartFolder", txtPartFolder.Text)
        SaveSetting("Mac2Code", "GCodeScan", "DesignFolder", txtDesignFolder.Text)
        tmScan.Interval = CInt(nudInterval.Value) * 1000
        btnStart.Enabled = False
        btnStop.Enabled = True
        tmScan.Start()
        ScanFolders()
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        tmScan.Stop()
        btnStart.Enabled = True
        btnStop.Enabled = False
        lblStatus.Text = "Stopped."
    End Sub

    Private Sub tmScan_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmScan.Tick
        ScanFolders()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmGCodeScan_Auto_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        tmScan.Stop()
    End Sub

    ''' <summary>
    ''' One scan of the designated folders. Returns the GUID of the job it made, "" when it found
    ''' nothing to take.
    ''' </summary>
    Public Function ScanFolders() As String
        ScanFolders = ""
        Dim sFilters() As String = Nothing
        Try
            Dim sGCodeExt As String = "." & Trim(Data.dvSystemDefaults(0)("GCodeExt").ToString).TrimStart("."c)
            Dim lstParts As New List(Of String), lstGCodes As New List(Of String)
            For Each sFolder As String In New String() {txtPartFolder.Text.Trim, txtDesignFolder.Text.Trim}.Distinct(StringComparer.OrdinalIgnoreCase)
                If sFolder = "" OrElse Not IO.Directory.Exists(sFolder) Then Continue For
                For Each sFile As String In IO.Directory.GetFiles(sFolder)
                    Dim sPath As String = sFolder.TrimEnd("\"c) & "\" & IO.Path.GetFileName(sFile)
                    Select Case Utilities.GetPartType(sPath)
                        Case "DWG", "DXF", "SCN"
                            ' A part of a job keeps its file; one whose name is taken in its folder waits.
                            If Data.ds.Tables("PartRecords").Select("PartName = '" & sPath.Replace("'", "''") & "'").Length = 0 Then
                                Dim sDest As String = InFolder(sPath, PartFolder(sPath))
                                If IO.File.Exists(sDest) AndAlso Not String.Equals(sDest, sPath, StringComparison.OrdinalIgnoreCase) Then
                                    lstScan.Items.Add(Now.ToLongTimeString & " " & sPath & " left: " & PartFolder(sPath) & " already holds that name.")
                                Else
                                    lstParts.Add(sPath)
                                End If
                            End If
                        Case Else
                            If sPath.EndsWith(sGCodeExt, StringComparison.OrdinalIgnoreCase) Then lstGCodes.Add(sPath)
                    End Select
                Next
            Next
            lblStatus.Text = "Last scan " & Now.ToLongTimeString & "; next in " & nudInterval.Value & " seconds."
            If lstParts.Count + lstGCodes.Count = 0 Then Exit Function
            If lstParts.Count > 0 AndAlso Data.dvMaterials.Count = 0 Then
                lstScan.Items.Add(Now.ToLongTimeString & " At least one material must exist prior to adding a part.")
                Exit Function
            End If

            ' The shared views are put back as the job window had them.
            sFilters = New String() {Data.dvJobRecords.RowFilter, Data.dvPartRecords.RowFilter, Data.dvDynVars.RowFilter}
            Dim sJob() As String = Split(Data.AddJob("", False), "|")
            Dim drJob As DataRow = Data.ds.Tables("JobRecords").Select("JobGUID = '" & sJob(1) & "'")(0)

            ' Material and orientation as a part added in the job window gets them.
            Dim sMat As String = ""
            If lstParts.Count > 0 Then
                Data.dvMaterials.RowFilter = "MatDesc = '" & drJob("DefaultMaterial").ToString.Replace("'", "''") & "'"
                If Data.dvMaterials.Count = 0 Then Data.dvMaterials.RowFilter = ""
                sMat = CStr(Data.dvMaterials(0)("MatDesc"))
                Data.dvMaterials.RowFilter = ""
            End If
            Dim sBackSide As String = "1"
            If drJob("NestPart") Then
                sBackSide = "0"
            ElseIf drJob("CodeAsSinglePart") Then
                sBackSide = "2"
            ElseIf drJob("NestAndCodeSinglePart") Then
                sBackSide = "4"
            ElseIf drJob("IsIrregularPart") Then
                sBackSide = "5"
            End If

            Dim nPartNum As Integer = 0
            For Each sPath As String In lstParts
                Dim sDest As String = MoveToFolder(sPath, PartFolder(sPath))
                nPartNum += 1
                Data.AddPart(Utilities.ReturnGUID, sJob(1), sDest, sMat, Data.ReturnMaterialId(sMat), "", "", "", drJob("DefaultQty"), "", False, sBackSide, "", "", "", "", "", "", "", "", "", "", "", "", "", drJob("ShapeDone"), 0, Utilities.GetPartType(sDest), False, "", drJob("DOITFile"), drJob("DOITFile"), drJob("PrimaryDrawing"), drJob("SecondaryDrawing"), drJob("PrimaryPost"), drJob("SecondaryPost"), False, 90, Utilities.StripExtension(Utilities.GetPartNameFromPath(sDest)), nPartNum, "", "", "", False, False, False, True, drJob("StartPointLong"), False, "", True, True, True, True, True, True, "Same as Material", drJob("DefaultFillerQty"), False, "0")
            Next
            For Each sPath As String In lstGCodes
                MoveToFolder(sPath, Data.dvSystemDefaults(0)("GCodeFileDir").ToString.TrimEnd("\"c) & "\" & sJob(0))
            Next

            Data.dvJobRecords.RowFilter = ""
            Data.dvPartRecords.RowFilter = ""
            Data.dvDynVars.RowFilter = ""
            Data.SaveJobRecords()
            Data.SavePartRecords()
            Data.SaveDynVars()
            lstScan.Items.Add(Now.ToLongTimeString & " Job " & sJob(0) & ": " & lstParts.Count & " part(s), " & lstGCodes.Count & " G-code file(s).")
            ScanFolders = sJob(1)
        Catch ex As Exception
            btnStop_Click(btnStop, EventArgs.Empty)
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        Finally
            If sFilters IsNot Nothing Then
                Data.dvJobRecords.RowFilter = sFilters(0)
                Data.dvPartRecords.RowFilter = sFilters(1)
                Data.dvDynVars.RowFilter = sFilters(2)
            End If
        End Try
    End Function

    ''' <summary>The System Settings folder a part file goes to: DWG, DXF or SCN folder by its type.</summary>
    Private Function PartFolder(ByVal psPath As String) As String
        Select Case Utilities.GetPartType(psPath)
            Case "DWG"
                Return Data.dvSystemDefaults(0)("DefaultDWGDir").ToString
            Case "DXF"
                Return Data.dvSystemDefaults(0)("DefaultDXFDir").ToString
            Case Else
                Return Data.dvSystemDefaults(0)("DefaultSCNDir").ToString
        End Select
    End Function

    Private Function InFolder(ByVal psPath As String, ByVal psFolder As String) As String
        Return psFolder.TrimEnd("\"c) & "\" & IO.Path.GetFileName(psPath)
    End Function

    ''' <summary>Moves the file into the folder (made when missing) and returns its new path.</summary>
    Private Function MoveToFolder(ByVal psPath As String, ByVal psFolder As String) As String
        Dim sDest As String = InFolder(psPath, psFolder)
        If String.Equals(sDest, psPath, StringComparison.OrdinalIgnoreCase) Then Return psPath
        IO.Directory.CreateDirectory(psFolder)
        IO.File.Move(psPath, sDest)
        Return sDest
    End Function

End Class
