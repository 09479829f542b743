Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Data
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing.Printing

''' <summary>
''' Reads the label file and the sheet files of a task folder into report line items, then prints
''' the material usage report and saves a PDF copy.
''' </summary>
Public Class clsReportInformation
	
	Dim ReportInfo As New rcIWPackAndGo.clsGenericStrings
	Dim rptReport As New rptMaterialUsage

	Dim MatReport As clsMatReportLineItems
    Dim TiaraMatReport As clsMatReportLineItems

    'New Var starting in V6
    Dim dt As New DataTable
    ''' <summary>
    ''' Only ReadSYM changes nPriority and nothing here resets it, so priorities keep counting up
    ''' across every sheet file and every call on this instance.
    ''' </summary>
    Dim nPriority As Integer
    Dim nBatchScheduleFileLineCntr As Integer
#Region " Material Usage Report "
    Public Sub ProcessMatUsageReportInformation(ByVal pbBatchJob As Boolean, ByVal pbBatchJobDone As Boolean, ByVal psTaskPath As String, ByVal psJobName As String, ByVal psReport As clsMatReportLineItems)

        'Init
        MatReport = New clsMatReportLineItems
        ' Get information from the LABEL.txt file - using the AE - results in better tracking of material sheets per job
        'This gets the material list from the outbound label file
        Dim strmReader As StreamReader = Nothing
        Try
            ' Without the label file nothing is printed or saved.
            strmReader = New StreamReader(psTaskPath & "\label.txt")
        Catch excErr As Exception
            MessageBox.Show("Material Usage Report can not be created.  Verify labels are turned on.", MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try

        ' Initialize loop
        Dim strArray() As String
        Dim strLine As String
        Dim sMaterialDesc As String = ""
        Dim lstMaterialsRead As New System.Collections.Generic.List(Of String)
        ' Read lines of text 
        Do While strmReader.EndOfStream = False
            'Strip out the important parts of the materials used
            strLine = strmReader.ReadLine
            ' A label line with fewer than six comma-separated fields is skipped.
            strArray = strLine.Split(","c)

            'If the 5th position in the array has a record in it, save that information for later lookup purposes.
            ' Also remove "MATERIAL# " characters from the MatDesc field.
            If strArray.Length > 5 AndAlso strArray(5) <> "" Then
                ' Only the first label line for a material starts a lookup, so each material's
                ' sheet file is read once, even if the material comes back after a different one.
                If Not lstMaterialsRead.Contains(strArray(5).Trim) Then
                    lstMaterialsRead.Add(strArray(5).Trim)
                    sMaterialDesc = strArray(5)
                    ' The "MATERIAL# " prefix is removed to match MatDesc, and single quotes are
                    ' doubled for the filter expression.
                    Data.dvMaterials.RowFilter = "MatDesc = '" & sMaterialDesc.Replace("MATERIAL# ", "").Replace("'", "''") & "'"
                    ' A description with no row in the materials view adds nothing to the report.
                    If Data.dvMaterials.Count > 0 Then
                        ' Once the material code has been identified, from the Materials table.  Take the "MatCode" field and look in the Active task folder for any ".sym" files.
                        ' For all of the ".sym" files that have this "MatCode" in the filename,  write these values to a report array
                        ReadSYM(psTaskPath & "\anesttasks\" & Data.dvMaterials.Item(0).Item("MatCode").ToString.Trim & ".sym")
                    End If
                End If
            End If
        Loop
        strmReader.Close()
        ' Clears the filter so later users of the shared view see every row.
        Data.dvMaterials.RowFilter = ""


        ' Create a datatable and store the ReportDTL in it so that 'Add, Remove, and Modify" works in the call to this report.
        Dim drItem As DataRow
        Dim nCtr As Integer

        ' On a later call on the same instance the columns already exist, so Columns.Add throws
        ' and the empty Catch skips the rest of the setup. The new rows then go after the rows
        ' from earlier calls.
        Try
            With dt
                .TableName = "materialUsage"
                .Columns.Add("job", Type.GetType("System.String"))
                .Columns.Add("material", Type.GetType("System.String"))
                .Columns.Add("dimension", Type.GetType("System.String"))
                ' qty and priority are Int16, so their values must stay within 32767.
                .Columns.Add("qty", Type.GetType("System.Int16"))
                .Columns.Add("priority", Type.GetType("System.Int16"))
                .Columns.Add("enclosedRect", Type.GetType("System.String"))
            End With
        Catch excErr As Exception
        End Try


        'Populate the first two columns of information from the Stock Sheet information that were can get from the label.txt file.
        For nCtr = 1 To MatReport.Count
            ' Items are read from 1 through Count.
            drItem = dt.NewRow
            drItem("job") = psJobName
            drItem("material") = MatReport.Item(nCtr).MaterialCode
            drItem("dimension") = MatReport.Item(nCtr).Dimension
            drItem("qty") = MatReport.Item(nCtr).Qty
            drItem("priority") = MatReport.Item(nCtr).Priority
            drItem("enclosedRect") = MatReport.Item(nCtr).EnclosedRect
            dt.Rows.Add(drItem)
        Next nCtr
        dt.AcceptChanges()

        ' In a batch, calls before the last one only add rows to dt. The call with pbBatchJobDone
        ' prints and saves every row gathered so far.
        If pbBatchJob = True Then
            If pbBatchJobDone = True Then
                rptReport.Load()
                rptReport.SetDataSource(dt)
                Try
                    ' If the job's printer cannot be set, the printer a new PrintDocument reports,
                    ' which is the system default, is used instead.
                    rptReport.PrintOptions.PrinterName = Data.dvJobRecords.Item(0)("DefaultACADPrinter")
                Catch excErr As Exception
                    Dim objPrinterDoc As New PrintDocument
                    Dim defaultPrinter As String = objPrinterDoc.PrinterSettings.PrinterName()
                    MessageBox.Show("There was a problem printing to " & Data.dvJobRecords.Item(0)("DefaultACADPrinter") & "." & ControlChars.CrLf & ControlChars.CrLf & "The default printer will be used." & ControlChars.CrLf & ControlChars.CrLf & "Default Printer: " & defaultPrinter, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    rptReport.PrintOptions.PrinterName = defaultPrinter
                End Try
                ' Prints one copy, not collated; start and end page 0 mean all pages. The PDF is
                ' written only after printing returns.
                rptReport.PrintToPrinter(1, False, 0, 0)

                'Replace the code that creates the Excel version to now create a PDF version
                rptReport.ExportToDisk(ExportFormatType.PortableDocFormat, psTaskPath & "\MaterialUsage.pdf")
            End If

            ' Else you are printing one report at a time as you go through each task folder - This is the normal behavior
        Else
            rptReport.Load()
            rptReport.SetDataSource(dt)
            Try
                rptReport.PrintOptions.PrinterName = Data.dvJobRecords.Item(0)("DefaultACADPrinter")
            Catch excErr As Exception
                Dim objPrinterDoc As New PrintDocument
                Dim defaultPrinter As String = objPrinterDoc.PrinterSettings.PrinterName()
                MessageBox.Show("There was a problem printing to " & Data.dvJobRecords.Item(0)("DefaultACADPrinter") & "." & ControlChars.CrLf & ControlChars.CrLf & "The default printer will be used." & ControlChars.CrLf & ControlChars.CrLf & "Default Printer: " & defaultPrinter, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                rptReport.PrintOptions.PrinterName = defaultPrinter
            End Try
            rptReport.PrintToPrinter(1, False, 0, 0)

            'Replace the code that creates the Excel version to now create a PDF version
            rptReport.ExportToDisk(ExportFormatType.PortableDocFormat, psTaskPath & "\MaterialUsage.pdf")
        End If
    End Sub

    Public Sub ProcessTiaraMatUsageReportInformation(psTaskPath As String, ByVal psJobName As String, ByRef psTiaramatReport As clsMatReportLineItems)
        TiaraMatReport = psTiaramatReport

        ' Dir with a pattern starts the listing and Dir() with no arguments continues it, so
        ' ReadTiaraSYM must not call Dir itself.
        Dim strSourceFile As String = Dir(psTaskPath & "\anesttasks\" & "*.sym", FileAttribute.Normal)
        If strSourceFile = "" Then
            Exit Sub
        End If

        Do While strSourceFile <> ""
            ' Read the sym file
            ReadTiaraSYM(psTaskPath & "\anesttasks\" & strSourceFile)
            strSourceFile = Dir()
        Loop
    End Sub


    Private Sub ReadTiaraSYM(ByVal psFileName As String)
        Dim nOpenParenPos, nCloseParenPos As Integer
        Dim sMatDimensions As String
        Dim nXPos, nSheetQty, nStrcntr, nStrLen As Integer
        Dim sAllJobStrings As String
        Dim sLine As String
        Dim ctr As Integer

        ' This is not inside a Try, so an open or read error reaches the caller, unlike in
        ' ReadSYM.
        Dim strmReader As New StreamReader(psFileName)

        ' Read lines of text 
        Do While strmReader.EndOfStream = False

            sLine = strmReader.ReadLine

            'The job name is found in the upper left corner of the sym file
            If Mid(sLine, 1, 5) = "JOB =" Then
                sAllJobStrings = Utilities.AllTrim(Mid(sLine, 7))
            End If

            'The material dimensions have the sheet usage notation
            If Mid(sLine, 1, 11) = "Stock Sheet" Then
                nStrLen = Len(Utilities.AllTrim(sLine))
                For nStrcntr = 1 To nStrLen
                    If Mid(sLine, nStrcntr, 1) = "(" Then
                        nOpenParenPos = nStrcntr
                        nStrcntr = nStrLen
                    End If
                Next nStrcntr
                For nStrcntr = 1 To nStrLen
                    If Mid(sLine, nStrcntr, 1) = ")" Then
                        nCloseParenPos = nStrcntr
                        nStrcntr = nStrLen
                    End If
                Next nStrcntr
                For nStrcntr = 1 To nStrLen
                    If Mid(sLine, nStrcntr, 1) = "x" Then
                        nXPos = nStrcntr
                        nStrcntr = nStrLen
                    End If
                Next nStrcntr

                ' determine if the material cuts one up
                nSheetQty = Val(Utilities.AllTrim(Mid(sLine, nXPos + 1)))

                ' Find the materials dimensions
                sMatDimensions = Mid(sLine, nOpenParenPos + 1, nCloseParenPos - nOpenParenPos - 1)

                ' Check for part quantity
                For ctr = nSheetQty To 1 Step -1
                Next
            End If

        Loop

        strmReader.Close()


    End Sub


    Private Sub ReadSYM(ByVal psFileName As String)
        Dim nOpenParenPos, nCloseParenPos As Integer
        Dim sMatDimensions As String
        Dim nXPos, nSheetQty, nStrcntr, nStrLen As Integer
        Dim AnestMatCode As String
        Dim sLastLine As String
        Dim sLine As String
        Dim ctr As Integer
        Dim sEnclosedRect As String
        Dim nParenPos, nIndex As Integer

        ' The Catch ends the read at the first line that fails and shows a message. Line items
        ' already added to MatReport from this file stay. A missing sheet file adds nothing and
        ' shows no message.
        Dim strmReader As StreamReader = Nothing
        Try
            strmReader = New StreamReader(psFileName)

            ' Read lines of text 
            Do While strmReader.EndOfStream = False

                sLine = strmReader.ReadLine

                'The job name is found in the upper left corner of the sym file
                If Mid(sLine, 1, 5) = "JOB =" Then
                    ' The value after "JOB = " is used as the material code. It must come before
                    ' the Stock Sheet lines it applies to, and it carries over to later ones in
                    ' the file.
                    AnestMatCode = Utilities.AllTrim(Mid(sLine, 7))
                End If

                ' The material dimensions have the sheet usage notation
                If Mid(sLine, 1, 11) = "Stock Sheet" Then

                    'nIndex is going to be the continuous number line index for all characters of the previous line
                    'nParenPos is going to be the character position in the previous line that the first "(" is found
                    nParenPos = sLastLine.IndexOf("(")

                    ' nIndex will be used to look for the second "(" in the string buffer
                    ' We want the position after the first "("
                    nIndex = sLastLine.IndexOf("(", nParenPos + 1)

                    ' Extract the Width and Height of the material specification from the string
                    Dim sWidthBuffer As String = ""
                    Dim sHeightBuffer As String = ""
                    Dim bSecondPart As Boolean

                    ' Increment the character position by 1 in the string buffer
                    ' These first characters are (1x1.000 (  Start after "("
                    nIndex += 1
                    ' The first space switches to the height buffer, so the text after the second
                    ' "(" must be width, one space, height, as in "(12.5 9.25)". Other text there
                    ' makes CDbl throw.
                    bSecondPart = False

                    'Now entering the dimension area   (1x1.000 ( 11.41875 x 9.28125)
                    ' Stop when  ")"       11.41875 x 9.28125 )
                    'Get the width first then this will continue with the height "Second Part"
                    Do While sLastLine.Substring(nIndex, 1) <> ")"
                        If sLastLine.Substring(nIndex, 1) = " " Then
                            bSecondPart = True
                        End If

                        If bSecondPart = False Then
                            sWidthBuffer &= sLastLine.Substring(nIndex, 1)
                        Else
                            sHeightBuffer &= sLastLine.Substring(nIndex, 1)
                        End If
                        nIndex += 1
                    Loop

                    'Round buffers to three places
                    Dim dblTemp As Double = CDbl(sHeightBuffer)
                    dblTemp = Math.Round(dblTemp, 3)
                    sHeightBuffer = dblTemp.ToString

                    'split on decimal points for width and height to pad right with zeros 
                    Dim arrTemp() As String = sHeightBuffer.Split("."c)
                    ' sEnclosedRect holds the second number first: "(12.5 9.25)" gives "9.250 x 12.500".
                    If arrTemp.Length = 1 Then
                        sEnclosedRect = arrTemp(0) & ".000"
                    Else
                        arrTemp(1) = arrTemp(1).PadRight(3, "0"c)
                        sEnclosedRect = arrTemp(0) & "." & arrTemp(1)
                    End If


                    dblTemp = CDbl(sWidthBuffer)
                    dblTemp = Math.Round(dblTemp, 3)
                    sWidthBuffer = dblTemp.ToString

                    'split on decimal point for width and height to pad right with zeros
                    arrTemp = sWidthBuffer.Split("."c)
                    ' Splitting on "." assumes the current culture's decimal separator is a
                    ' period, since CDbl and ToString follow that culture.
                    If arrTemp.Length = 1 Then
                        sEnclosedRect = sEnclosedRect & " x " & arrTemp(0) & ".000"
                    Else
                        arrTemp(1) = arrTemp(1).PadRight(3, "0"c)
                        sEnclosedRect = sEnclosedRect & " x " & arrTemp(0) & "." & arrTemp(1)
                    End If

                    'Get the length of the string buffer
                    nStrLen = Len(Utilities.AllTrim(sLine))

                    'This will increment  one character at a time from 1 up to the string length
                    For nStrcntr = 1 To nStrLen
                        ' Setting nStrcntr to nStrLen ends the loop at the first match. With no
                        ' match the position keeps its value from the previous Stock Sheet line,
                        ' or 0.
                        If Mid(sLine, nStrcntr, 1) = "(" Then   'Find the position of the first opening parenthesis
                            nOpenParenPos = nStrcntr
                            nStrcntr = nStrLen
                        End If
                    Next nStrcntr

                    'Finding the  closing parenthesis
                    For nStrcntr = 1 To nStrLen
                        If Mid(sLine, nStrcntr, 1) = ")" Then 'Find the position of the first closing parenthesis
                            nCloseParenPos = nStrcntr
                            nStrcntr = nStrLen
                        End If
                    Next nStrcntr

                    ' "Stock Sheet" has no lowercase "x", so this finds the first "x" later in the
                    ' line, and the quantity is the number right after it. Val stops at the first
                    ' character that is not part of a number and gives 0 when there is none; then
                    ' no line item is added.
                    For nStrcntr = 1 To nStrLen
                        If Mid(sLine, nStrcntr, 1) = "x" Then 'Find the position of the "x" multiplication symbol
                            nXPos = nStrcntr
                            nStrcntr = nStrLen
                        End If
                    Next nStrcntr

                    ' determine if the material cuts one up
                    nSheetQty = Val(Utilities.AllTrim(Mid(sLine, nXPos + 1)))

                    ' Find the materials dimensions
                    sMatDimensions = Mid(sLine, nOpenParenPos + 1, nCloseParenPos - nOpenParenPos - 1)

                    'Splitting material dimensions into array based on single space delimeter
                    arrTemp = sMatDimensions.Split(" "c)

                    'Round for the sake of accuracy
                    dblTemp = CDbl(arrTemp(0))
                    dblTemp = Math.Round(dblTemp, 3)
                    sHeightBuffer = dblTemp.ToString

                    ' The text between the first "(" and ")" must be two numbers split by one
                    ' space. For example, "(96 48.5)" becomes "96.000 x 48.500"; a missing second
                    ' number or an extra space throws.
                    dblTemp = CDbl(arrTemp(1))
                    dblTemp = Math.Round(dblTemp, 3)
                    sWidthBuffer = dblTemp.ToString

                    'split on period so after the space, width and height can be padded to the right with zeros
                    Dim arrHeight() As String = sHeightBuffer.Split("."c)
                    Dim arrWidth() As String = sWidthBuffer.Split("."c)

                    'If after split, no element at 1 was found then there already is nothing after the decimal place.
                    'Pad right with zeros.
                    If arrHeight.Length = 1 Then
                        sMatDimensions = arrHeight(0) & ".000"
                    Else
                        sMatDimensions = arrHeight(0) & "." & arrHeight(1).PadRight(3, "0"c)
                    End If

                    If arrWidth.Length = 1 Then
                        sMatDimensions &= " x " & arrWidth(0) & ".000"
                    Else
                        sMatDimensions &= " x " & arrWidth(0) & "." & arrWidth(1).PadRight(3, "0"c)
                    End If

                    ' Adds one line item per sheet used, each with quantity "1". nPriority rises
                    ' once per Stock Sheet line, so a quantity of 3 gives three rows sharing one
                    ' priority.
                    For ctr = nSheetQty To 1 Step -1
                        ' Check for the material usage 06/19/06
                        If ctr = nSheetQty Then
                            nPriority = nPriority + 1
                        End If

                        ' ReadSYM leaves the shared view unfiltered, so a caller must not rely on
                        ' its own filter after this call.
                        Data.dvMaterials.RowFilter = "MatCode = '" & Replace(AnestMatCode, "'", "''") & "'"

                        ' With a matching row the material shows as code--description, otherwise
                        ' as the code alone.
                        If Data.dvMaterials.Count > 0 Then
                            'Add a new line item to the Report Array object that contains all of the specific information for this report
                            MatReport.Add(AnestMatCode & "--" & Data.dvMaterials.Item(0).Item("MatDesc"), sMatDimensions, "1", CStr(nPriority), sEnclosedRect, "")
                        Else
                            'Add a new line item to the Report Array object that contains all of the specific information for this report
                            MatReport.Add(AnestMatCode, sMatDimensions, "1", CStr(nPriority), sEnclosedRect, "")
                        End If

                        Data.dvMaterials.RowFilter = ""
                    Next ctr

                End If
                ' Set after the checks so that a Stock Sheet line reads the line before it, not
                ' itself.
                sLastLine = sLine
            Loop

            strmReader.Close()


        Catch excErr As Exception
            If strmReader IsNot Nothing Then MessageBox.Show("Material Usage Report may be incomplete. " & psFileName & " could not be read completely." & ControlChars.CrLf & ControlChars.CrLf & excErr.Message, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            If strmReader IsNot Nothing Then
                strmReader.Close()
            End If
        End Try
    End Sub

#End Region
End Class
