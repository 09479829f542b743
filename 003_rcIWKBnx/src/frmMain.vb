''' <summary>
''' Lets the user pick a job text file and parses it into the DataCollection assigned by the caller
''' before the form is shown. The Select button opens a file dialog, passes the chosen file to
''' ImportCabvisJob, then closes the form whether or not a file was chosen. The import reads the
''' file twice. The first pass counts the leading "^" header lines and takes the job text from the
''' first header. The second pass skips those headers and reads comma-separated records of eleven
''' fields, adding one imported item per record.
''' </summary>
Friend Class frmMain

    Public DataCollection As rcIWDataCollection.clsDataCollection

    Private Sub ImportCabvisJob(ByRef InFile As String)

        Dim i As Short
        Dim Cnt As Short, TempChr As String
        Dim JobInfo As String
        Dim FilePath As String
        Dim ItemID As Short
        Dim CabinetFileLocation As String
        Dim VisMaterial As String, VisFiller As String, VisTrim As String
        Dim HandingMaterial As String
        Dim BoardX As String, BoardY As String
        Dim xCut As String, yCut As String
        Dim BoardX2 As String, BullNoseFlag As String
        Dim FileExtension As String
        Dim DestinationType As String
        Dim ColDescription As String
        Dim FileNumber As Short
        Dim InputData As String
        Dim TempCnt As Short
        Dim search As String

        'find current path of input file
        i = 1
        ' Cnt holds the position of the last backslash seen, so "C:\jobs\a.txt" gives Cnt 8 and
        ' FilePath "C:\jobs\". With no backslash, Cnt stays 0 and FilePath is empty.
        TempChr = "\"
        Do While i < Len(InFile)
            search = Mid(InFile, i, 1)
            If search = TempChr Then Cnt = i
            i = i + 1
        Loop

        'record pathname
        FilePath = Mid(InFile, 1, Cnt)

        ' One file number serves both passes over the file.
        FileNumber = FreeFile()

        FileOpen(FileNumber, InFile, OpenMode.Input)

        ItemID = 1
        ' An empty file adds nothing and leaves the collection as it was passed in.
        If EOF(FileNumber) Then
            FileClose(FileNumber)
            Exit Sub
        End If
        InputData = LineInput(FileNumber)
        ' ItemID counts consecutive header lines that start with "^". For three such lines
        ' followed by data, it ends at 3.
        Do While Mid$(InputData, 1, 1) = "^"
            If ItemID = 1 Then
                ' Only the first header supplies the job text, taken from character 16 onward and
                ' trimmed. This text is attached to every item.
                JobInfo = Mid(InputData, 16)
                JobInfo = RTrim(LTrim(JobInfo))
                'Stores the job information string
            End If
            If EOF(FileNumber) Then Exit Do
            InputData = LineInput(FileNumber)
            If Not Mid$(InputData, 1, 1) = "^" Then Exit Do

            ItemID = ItemID + 1
        Loop

        FileClose(FileNumber)

        ' The file is reopened to return to its start, because sequential input cannot move back.
        ' The header lines are then skipped by count.
        FileOpen(FileNumber, InFile, OpenMode.Input)

        'Skip the header lines
        For TempCnt = 1 To ItemID
            InputData = LineInput(FileNumber)
        Next

        Try
            Do Until EOF(FileNumber)

                ' Input reads comma-delimited fields in this fixed order. A record cut short, or a
                ' read past the end of the file, throws an exception and lands in Catch.
                Input(FileNumber, CabinetFileLocation)
                Input(FileNumber, VisMaterial)
                Input(FileNumber, VisFiller)
                Input(FileNumber, VisTrim)
                Input(FileNumber, HandingMaterial)

                Input(FileNumber, BoardX)
                Input(FileNumber, BoardY)

                Input(FileNumber, xCut)
                Input(FileNumber, yCut)

                Input(FileNumber, BoardX2) 'Board depth
                Input(FileNumber, BullNoseFlag) 'bullnose flag


                ' ".dxf" is appended unless the name already contains it anywhere, ignoring case,
                ' so "CAB12" becomes "CAB12.dxf".
                If InStr(CabinetFileLocation, ".dxf", CompareMethod.Text) <> 0 Then
                Else
                    CabinetFileLocation = CabinetFileLocation & ".dxf"
                End If

                FileExtension = UCase(Mid(CabinetFileLocation, 4, 1))

                ' A bullnose flag of "B" in either case selects destination type "2". Any other
                ' value selects "0".
                If UCase(BullNoseFlag) = "B" Then
                    DestinationType = "2"
                Else
                    DestinationType = "0"
                End If

                ColDescription = "Cabinet No."
                ' Cabinet files are resolved against the job file's folder, for example "C:\jobs\"
                ' & "CAB12.dxf".
                CabinetFileLocation = FilePath & CabinetFileLocation

                'Add the data to the COLLECTION
                Call DataCollection.ImpDataItems.Add(CabinetFileLocation, _
                                                     BoardX, _
                                                     "", "", "", _
                                                     xCut, _
                                                     VisMaterial, _
                                                     "", _
                                                     DestinationType, _
                                                     ColDescription, _
                                                     JobInfo, _
                                                     "", "", "", "", "", "", "", "", "", "", _
                                                     "", "", "", "", "", "", "", "", "", "", _
                                                     "", "", "", _
                                                     "90", _
                                                     "", "", "", "", "", "", "", "", "", "", _
                                                     "", "", "", "", "", "", "", _
                                                     2, 2, _
                                                     "", "", _
                                                     True, _
                                                     0, _
                                                     "Same as Material", _
                                                     False, _
                                                     "0", _
                                                     "")

            Loop

        Catch ex As Exception
            ' Any failure swaps in an empty item collection, discarding records already added, so
            ' the caller gets either every record or none.
            DataCollection.ImpDataItems = New rcIWDataCollection.ImportedDataItems
            MessageBox.Show("Invalid file format." & vbCrLf & vbCrLf & "Import failed.", "Router-SELTEVIA Automation Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The file is closed on both success and failure.
            FileClose(FileNumber)
        End Try

    End Sub
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Dim strFile As String
        OpenFileDialog1.DefaultExt = "Txt"
        OpenFileDialog1.Title = "KABnx Import File"
        OpenFileDialog1.FilterIndex = 1

        With OpenFileDialog1
            .Filter = "KabNX Job Files (*.txt)|*.txt|All Files (*.*)|*.*"
            .FileName = ""
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                strFile = .FileName
                ImportCabvisJob(strFile)
            End If
        End With

        ' The form closes after an import or a cancel, returning control to the ShowDialog call in
        ' CabVismain.
        Me.Close()
    End Sub
End Class
