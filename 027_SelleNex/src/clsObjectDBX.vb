''' <summary>
''' Sends each AutoCAD operation to the wrapper chosen by Data.Defaults.AcadVersion: 6 is Acad2008,
''' 7 is Acad2009, 8 is Acad2010, 9 is Acad2011 and 10 is Acad2012. Version 5 and unknown values
''' fall through, so nothing is done.
''' </summary>
Public Class clsObjectDBX
    ''' <summary>
    ''' Holds the class name as text. No method in this class reads it, and each error report below
    ''' passes the method name from reflection instead.
    ''' </summary>
    Private Const MODULE_NAME As String = "clsObjectDBX"

    ''' <summary>
    ''' Backing field for Doc. It is typed Object while Doc is a String property, so the Set stores
    ''' a String and the Get converts it back, which compiles only with Option Strict off.
    ''' </summary>
    Private oDoc As Object
    ''' <summary>
    ''' Backing field for OrigPath. Only that property reads or writes it, and the ObjectDBX methods
    ''' take their file paths as arguments instead.
    ''' </summary>
    Private strOrigPath As String
    ''' <summary>
    ''' Backing field for TempPath, set and read only through that property. No method in this class
    ''' opens or copies a file from it.
    ''' </summary>
    Private strTempPath As String
    ''' <summary>
    ''' Backing field for ACADReadOnly, False until a caller sets it. The open and read methods in
    ''' this class do not consult it.
    ''' </summary>
    Private bReadOnly As Boolean = False
    ''' <summary>
    ''' Backing field for ACADPrinter. DefaultACADPrinter asks the wrapper on every read and stores
    ''' nothing here, so the two values can differ.
    ''' </summary>
    Private mACADPrinter As String
    ''' <summary>
    ''' Backing fields for AcadHeight and AcadWidth. No method here passes them to a wrapper, and
    ''' KillACADInstance calls RestoreAcadDimensions with no arguments.
    ''' </summary>
    Private mHeight As Long, mWidth As Long
    ''' <summary>
    ''' Public flag read by BeginQuit. True lets an AutoCAD exit proceed. False makes BeginQuit
    ''' cancel the exit and hide AutoCAD, and BeginQuit sets it back to False after each veto.
    ''' </summary>
    Public bStartingExit As Boolean
    ''' <summary>
    ''' New creates at most one of these wrappers, chosen by Data.Defaults.AcadVersion. Its events
    ''' reach the Handles methods at the end of the class.
    ''' </summary>
    Private WithEvents Acad2008 As rcAcad2008.clsACAD2008
    ''' <summary>
    ''' Assigned only in SetupACAD2009. For version 7, KillACADInstance disposes it and sets it to
    ''' Nothing.
    ''' </summary>
    Private WithEvents Acad2009 As rcAcad2009.clsACAD2009
    ''' <summary>
    ''' Assigned in SetupACAD2010, which New runs when the configured version is 8. KillACADInstance
    ''' disposes and clears it.
    ''' </summary>
    Private WithEvents Acad2010 As rcAcad2010.clsACAD2010
    ''' <summary>
    ''' Assigned in SetupACAD2011, which New runs for version 9. KillACADInstance disposes and
    ''' clears it.
    ''' </summary>
    Private WithEvents Acad2011 As rcAcad2011.clsACAD2011
    ''' <summary>
    ''' Assigned in SetupACAD2012, which New runs for version 10. KillACADInstance disposes and
    ''' clears it.
    ''' </summary>
    Private WithEvents Acad2012 As rcAcad2012.clsACAD2012

    '--------------------------------------------------------------------------------
    ' Property     : AcadHeight
    ' Description  : Sets the ACAD height
    ' Parameters   : lonData - ACAD height
    '--------------------------------------------------------------------------------
    Public Property AcadHeight() As Long
        Get
            ' Assigning to the property name sets the Get's return value, the same as Return
            ' mHeight.
            AcadHeight = mHeight
        End Get
        Set(ByVal lonData As Long)
            ' Stored as given with no range check, so zero or negative sizes are kept.
            mHeight = lonData
        End Set
    End Property

    '--------------------------------------------------------------------------------
    ' Property     : AcadWidth
    ' Description  : Sets the ACAD width
    ' Parameters   : lonData - ACAD width
    '--------------------------------------------------------------------------------
    Public Property AcadWidth() As Long
        Get
            ' Same pattern as AcadHeight: the property name carries the return value.
            AcadWidth = mWidth
        End Get
        Set(ByVal lonData As Long)
            ' Stored without checks, like AcadHeight.
            mWidth = lonData
        End Set
    End Property

    '--------------------------------------------------------------------------------
    ' Property     : ACADPrinter
    ' Description  : Sets the local printer variable
    ' Parameters   : strData - Value for the printer.
    '--------------------------------------------------------------------------------
    Public Property ACADPrinter() As String
        Get
            ' Returns the last value a caller assigned, or Nothing if none was set.
            ACADPrinter = mACADPrinter
        End Get
        Set(ByVal strData As String)
            ' Only this field changes. The printer that AutoCAD uses is not touched here.
            mACADPrinter = strData
        End Set
    End Property

    '--------------------------------------------------------------------------------
    ' Property     : Doc
    ' Description  : This sets the document to something
    ' Parameters   : oData - Document value
    '--------------------------------------------------------------------------------
    Public Property Doc() As String
        Get
            ' The Set only ever stores a String, so this returns the value last assigned, or
            ' Nothing if Doc was never set.
            Doc = oDoc
        End Get
        Set(ByVal oData As String)
            ' The String is kept in the Object field as given. No document is opened or checked.
            oDoc = oData
        End Set
    End Property

    '--------------------------------------------------------------------------------
    ' Property     : OrigPath
    ' Description  : This sets the Original Path to something
    ' Parameters   : strData - the folder path for the current file
    '--------------------------------------------------------------------------------
    Public Property OrigPath() As String
        Get
            ' Returns the stored path, or Nothing if OrigPath was never set.
            OrigPath = strOrigPath
        End Get
        Set(ByVal strData As String)
            ' Stored as given, with no check that the folder exists.
            strOrigPath = strData
        End Set
    End Property

    '--------------------------------------------------------------------------------
    ' Property     : TempPath
    ' Description  : This sets the temporary path of the file
    ' Parameters   : strData - the file path to use
    '--------------------------------------------------------------------------------
    Public Property TempPath() As String
        Get
            ' Returns the stored path, or Nothing if TempPath was never set.
            TempPath = strTempPath
        End Get
        Set(ByVal strData As String)
            ' Stored as given. This class does not create or delete the file.
            strTempPath = strData
        End Set
    End Property
    ''' <summary>
    ''' Holds a flag for callers only. OpenDBXDoc and the readers built on it open drawings the same
    ''' way whatever this value is.
    ''' </summary>
    Public Property ACADReadOnly() As Boolean
        'sets the local variable bReadOnly
        Get
            'used when getting the value of the property
            ACADReadOnly = bReadOnly
        End Get
        Set(ByVal ReadOnlyData As Boolean)
            'used when assigning a value to the property
            bReadOnly = ReadOnlyData
        End Set
    End Property
    ''' <summary>
    ''' Reads an AutoCAD system variable through the active wrapper. Returns 99 for version 5, for
    ''' an unknown version, or when the read fails.
    ''' </summary>
    Function GetVar(ByVal psString As String) As Integer
        ' 99 is what the caller gets when no branch assigns a value, either because the version
        ' has no case or because the wrapper call threw first.
        Dim lRetval As Integer = 99
        ' Wrapper errors end in this method's catch and are reported there, so GetVar never throws
        ' to its caller.
        Try
            ' Data.Defaults.AcadVersion is read again on each call. Only the wrapper that New
            ' built for the version it saw is assigned, so the value must not change afterwards.
            Select Case Data.Defaults.AcadVersion
                ' Version 5 has no wrapper, so the result stays 99.
                Case 5
                Case 6
                    ' The wrapper's value is converted to Integer on assignment. If it cannot be
                    ' converted, the assignment throws, lRetval keeps 99 and the catch reports the
                    ' error.
                    lRetval = Acad2008.GetVariable(psString)
                Case 7
                    ' Same call on the 2009 wrapper.
                    lRetval = Acad2009.GetVariable(psString)
                Case 8
                    lRetval = Acad2010.GetVariable(psString)
                Case 9
                    lRetval = Acad2011.GetVariable(psString)
                Case 10
                    lRetval = Acad2012.GetVariable(psString)
            End Select
        Catch ex As System.Exception
            ' The report carries the message, the base exception, the full exception text and the
            ' name GetVar. Nothing is rethrown, so a caller cannot tell a failed read from a
            ' stored value of 99.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
        ' Returns either the converted variable or the 99 set at the top.
        Return lRetval
    End Function
    ''' <summary>
    ''' Sends psSend to the active document. Errors are reported through ErrorWrapper, not thrown.
    ''' </summary>
    Public Sub AcadSendCommand(ByVal psSend As String)
        ' Errors from the wrapper are caught and reported, so callers carry on as if the command
        ' had been sent.
        Try
            ' psSend goes to the wrapper unchanged. This method adds nothing to it and does not
            ' wait on IsQuiescent before or after.
            Select Case Data.Defaults.AcadVersion
                ' Version 5 sends nothing and raises no error.
                Case 5
                Case 6
                    ' Sent through the wrapper's ActiveDocSendCommand. No document is opened here
                    ' first.
                    Acad2008.ActiveDocSendCommand(psSend)
                Case 7
                    Acad2009.ActiveDocSendCommand(psSend)
                Case 8
                    Acad2010.ActiveDocSendCommand(psSend)
                Case 9
                    Acad2011.ActiveDocSendCommand(psSend)
                Case 10
                    Acad2012.ActiveDocSendCommand(psSend)
            End Select
        Catch ex As System.Exception
            ' Reported under this method's name, and the command is not retried.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Starts ObjectDBX and opens FilePath in the wrapper for the configured version. Errors are
    ''' not rethrown, so callers carry on after a failed open.
    ''' </summary>
    Public Sub OpenDBXDoc(ByVal FilePath As String)
        ' Built only on the error path, as the text shown to the user.
        Dim sMsg As String

        ' One Try surrounds both calls, so an InitObjectDBX failure skips DBXDocOpen and lands in
        ' the same catch.
        Try
            ' Each branch starts ObjectDBX and then opens the drawing, in that order. The readers
            ' in this class call this first and end with KillObjectDBX, pairing each open with a
            ' release.
            Select Case Data.Defaults.AcadVersion
                ' Version 5 starts nothing and opens nothing.
                Case 5
                Case 6
                    ' InitObjectDBX runs on every open, so a caller that opens several drawings in
                    ' turn starts ObjectDBX once per drawing.
                    Acad2008.InitObjectDBX()
                    ' FilePath is passed as given, with no existence check here, so a bad path
                    ' shows up as an error from the wrapper.
                    Acad2008.DBXDocOpen(FilePath)
                Case 7
                    Acad2009.InitObjectDBX()
                    Acad2009.DBXDocOpen(FilePath)
                Case 8
                    Acad2010.InitObjectDBX()
                    Acad2010.DBXDocOpen(FilePath)
                Case 9
                    Acad2011.InitObjectDBX()
                    Acad2011.DBXDocOpen(FilePath)
                Case 10
                    Acad2012.InitObjectDBX()
                    Acad2012.DBXDocOpen(FilePath)
            End Select
        Catch ex As System.Exception
            ' The Visual Basic runtime fills Err from the caught exception, so this reads the
            ' error number of ex rather than some separate error.
            Dim nErr As Int32 = Err.Number
            ' For this error code the user sees an explanation and processing moves on to the next
            ' drawing. Any other error goes to ErrorWrapper.
            If nErr = -2147467259 Then
                ' Every LanguageId branch shows the same English text.
                Select Case Data.Defaults.LanguageId
                    ' All three branches below build and show the same text, so the language
                    ' setting does not change what the user sees.
                    Case LanguageCode.English
                        ' Chr(13) & Chr(10) is a carriage return followed by a line feed, the
                        ' Windows line break placed between the message lines.
                        Dim sNewLine As String = Chr(13) & Chr(10)

                        ' FilePath is put into the text as passed, so the user sees the full path
                        ' that could not be opened.
                        sMsg = "Unable to open " & FilePath & ".  This is usually caused by one of the following reasons:"
                        sMsg = sMsg & sNewLine
                        ' Two breaks in a row leave a blank line between the heading and the list
                        ' of causes.
                        sMsg = sMsg & sNewLine
                        sMsg = sMsg & "The file is corrupt" & sNewLine
                        sMsg = sMsg & "The file was created in an incompatible version of AutoCAD" & sNewLine
                        sMsg = sMsg & "The folder path found in Panelworks Suite System Settings does not contain this file" & sNewLine
                        sMsg = sMsg & sNewLine
                        ' The method then returns normally, so the caller goes on to its next step
                        ' with no exception.
                        sMsg = sMsg & "Moving on to the next Knowledge Drawing."

                        ' MessageBox.Show is modal. Processing stops here until the user presses
                        ' OK, once for each drawing that fails this way.
                        MessageBox.Show(sMsg, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Same text and box as the English branch.
                    Case LanguageCode.Chinese
                        Dim sNewLine As String = Chr(13) & Chr(10)

                        sMsg = "Unable to open " & FilePath & ".  This is usually caused by one of the following reasons:"
                        sMsg = sMsg & sNewLine
                        sMsg = sMsg & sNewLine
                        sMsg = sMsg & "The file is corrupt" & sNewLine
                        sMsg = sMsg & "The file was created in an incompatible version of AutoCAD" & sNewLine
                        sMsg = sMsg & "The folder path found in Panelworks Suite System Settings does not contain this file" & sNewLine
                        sMsg = sMsg & sNewLine
                        sMsg = sMsg & "Moving on to the next Knowledge Drawing."

                        MessageBox.Show(sMsg, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Any other language id gets the same English message.
                    Case Else
                        Dim sNewLine As String = Chr(13) & Chr(10)

                        sMsg = "Unable to open " & FilePath & ".  This is usually caused by one of the following reasons:"
                        sMsg = sMsg & sNewLine
                        sMsg = sMsg & sNewLine
                        sMsg = sMsg & "The file is corrupt" & sNewLine
                        sMsg = sMsg & "The file was created in an incompatible version of AutoCAD" & sNewLine
                        sMsg = sMsg & "The folder path found in Panelworks Suite System Settings does not contain this file" & sNewLine
                        sMsg = sMsg & sNewLine
                        sMsg = sMsg & "Moving on to the next Knowledge Drawing."

                        MessageBox.Show(sMsg, MSGBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            Else
                ' Every other error is only reported, and the method still returns normally to its
                ' caller.
                ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fills PrimaryKnows with the names of blocks in psFileName1 that begin with KNOW_, with the
    ''' prefix removed, and shows progress on newFrmMain. Returns True only when the scan finishes.
    ''' On error it releases ObjectDBX and returns False without reporting anything. Version 5
    ''' leaves the table empty and returns True.
    ''' </summary>
    Function GetPrimKnow(ByVal psFileName1 As String) As Boolean
        ' Both counters start at 0 by default, and only one Case runs per call, so lCount walks
        ' upward from 0 once.
        Dim lNumBlocks As Integer, lCount As Integer
        ' Holds the row being built for each matching block name.
        Dim drPrimaryKnows As DataRow

        ' Any error in the open, wait, count or scan ends here, leaving the result at its default
        ' False.
        Try
            ' The table is cleared before the drawing is opened, so a failed open or scan leaves
            ' it empty rather than holding the previous drawing's names.
            Data.ds.Tables("PrimaryKnows").Clear()
            ' open the file
            OpenDBXDoc(psFileName1)
            '------------------------------------------------------------------------
            Select Case Data.Defaults.AcadVersion
                ' Version 5 opens nothing, leaves the table cleared and still reports success.
                Case 5
                ' Waits, counts, clears, scans and releases, in that order. The other version
                ' branches repeat the same steps on their own wrapper.
                Case 6
                    ' Spins with no sleep and no timeout until the wrapper reports quiescent. An
                    ' exception from IsQuiescent just ends the wait.
                    Try
                        Do
                        Loop Until Acad2008.IsQuiescent = True
                    Catch ex As System.Exception
                    End Try
                    ' Block indexes run from 0 to lNumBlocks - 1. A count of 0 skips the loop.
                    lNumBlocks = Acad2008.DBXBlockCount()

                    Try
                        ' Cleared again once the drawing is open, inside its own Try, so a failure
                        ' to clear does not stop the scan.
                        Data.ds.Tables("PrimaryKnows").Clear()
                    Catch ex As System.Exception
                    End Try

                    ' Progress bar errors are ignored so UI problems never stop the scan.
                    Try
                        ' All three settings share one Try, so if one fails the later ones are
                        ' skipped while the scan itself still runs.
                        newFrmMain.ProgressBar1.Visible = True
                        newFrmMain.ProgressBar1.Minimum = 0
                        ' Maximum is the block count. With 40 blocks the bar takes values 0 to 39,
                        ' one step short of full, and with 0 blocks both ends are 0.
                        newFrmMain.ProgressBar1.Maximum = lNumBlocks
                    Catch ex As System.Exception
                    End Try

                    ' lCount rises by exactly 1 from 0, so the <> test stops it as soon as it
                    ' equals lNumBlocks. A count of 0 ends the loop before the first pass.
                    Do While lCount <> lNumBlocks
                        Try
                            ' lCount is always below Maximum here, so the value stays in range.
                            newFrmMain.ProgressBar1.Value = lCount
                            ' Raising and repainting the form on every block is what lets the bar
                            ' move while this loop keeps the thread busy.
                            newFrmMain.BringToFront()
                            newFrmMain.Refresh()
                        Catch ex As System.Exception
                        End Try

                        ' The match is on the first five characters, and Mid from 6 drops them.
                        ' For example, KNOW_Shelf is stored as Shelf.
                        If Left(Acad2008.DBXBlockName(lCount), 5) = "KNOW_" Then ' Add to Primary Knows
                            ' NewRow gives a detached row with the table's columns. It joins the
                            ' table only at Rows.Add.
                            drPrimaryKnows = Data.ds.Tables("PrimaryKnows").NewRow
                            ' The name is fetched from the wrapper a second time for the same
                            ' index. A block named just KNOW_ yields an empty Name, since Mid from
                            ' position 6, past the end, returns an empty string.
                            drPrimaryKnows.Item("Name") = Mid(Acad2008.DBXBlockName(lCount), 6)
                            ' No check is made for an existing row with the same Name, so how
                            ' duplicates are handled rests on the table's own constraints.
                            Data.ds.Tables("PrimaryKnows").Rows.Add(drPrimaryKnows)
                        End If
                        ' Advanced outside the If, so blocks that do not match are counted too.
                        lCount += 1
                    Loop
                    ' Releases the ObjectDBX document opened by OpenDBXDoc. Every reader here that
                    ' calls OpenDBXDoc ends with this call on success.
                    Acad2008.KillObjectDBX()


                ' Same steps as version 6, on the 2009 wrapper.
                Case 7
                    Try
                        Do
                        Loop Until Acad2009.IsQuiescent = True
                    Catch ex As System.Exception
                    End Try
                    ' The count is taken once, so the loop bound does not follow later changes to
                    ' the drawing.
                    lNumBlocks = Acad2009.DBXBlockCount()

                    Try
                        Data.ds.Tables("PrimaryKnows").Clear()
                    Catch ex As System.Exception
                    End Try

                    Try
                        newFrmMain.ProgressBar1.Visible = True
                        newFrmMain.ProgressBar1.Minimum = 0
                        newFrmMain.ProgressBar1.Maximum = lNumBlocks
                    Catch ex As System.Exception
                    End Try
                    Do While lCount <> lNumBlocks
                        Try
                            newFrmMain.ProgressBar1.Value = lCount
                            newFrmMain.BringToFront()
                            newFrmMain.Refresh()
                        Catch ex As System.Exception
                        End Try

                        If Left(Acad2009.DBXBlockName(lCount), 5) = "KNOW_" Then ' Add to Primary Knows
                            drPrimaryKnows = Data.ds.Tables("PrimaryKnows").NewRow
                            drPrimaryKnows.Item("Name") = Mid(Acad2009.DBXBlockName(lCount), 6)
                            Data.ds.Tables("PrimaryKnows").Rows.Add(drPrimaryKnows)
                        End If
                        lCount += 1
                    Loop
                    Acad2009.KillObjectDBX()

                ' Same steps as version 6, on the 2010 wrapper.
                Case 8
                    Try
                        Do
                        Loop Until Acad2010.IsQuiescent = True
                    Catch ex As System.Exception
                    End Try
                    lNumBlocks = Acad2010.DBXBlockCount()

                    Try
                        Data.ds.Tables("PrimaryKnows").Clear()
                    Catch ex As System.Exception
                    End Try

                    Try
                        newFrmMain.ProgressBar1.Visible = True
                        newFrmMain.ProgressBar1.Minimum = 0
                        newFrmMain.ProgressBar1.Maximum = lNumBlocks
                    Catch ex As System.Exception
                    End Try
                    Do While lCount <> lNumBlocks
                        Try
                            newFrmMain.ProgressBar1.Value = lCount
                            newFrmMain.BringToFront()
                            newFrmMain.Refresh()
                        Catch ex As System.Exception
                        End Try

                        If Left(Acad2010.DBXBlockName(lCount), 5) = "KNOW_" Then ' Add to Primary Knows
                            drPrimaryKnows = Data.ds.Tables("PrimaryKnows").NewRow
                            drPrimaryKnows.Item("Name") = Mid(Acad2010.DBXBlockName(lCount), 6)
                            Data.ds.Tables("PrimaryKnows").Rows.Add(drPrimaryKnows)
                        End If
                        lCount += 1
                    Loop
                    Acad2010.KillObjectDBX()
                ' Same steps, on the 2011 wrapper.
                Case 9
                    Try
                        Do
                        Loop Until Acad2011.IsQuiescent = True
                    Catch ex As System.Exception
                    End Try
                    lNumBlocks = Acad2011.DBXBlockCount()

                    Try
                        Data.ds.Tables("PrimaryKnows").Clear()
                    Catch ex As System.Exception
                    End Try

                    Try
                        newFrmMain.ProgressBar1.Visible = True
                        newFrmMain.ProgressBar1.Minimum = 0
                        newFrmMain.ProgressBar1.Maximum = lNumBlocks
                    Catch ex As System.Exception
                    End Try
                    Do While lCount <> lNumBlocks
                        Try
                            newFrmMain.ProgressBar1.Value = lCount
                            newFrmMain.BringToFront()
                            newFrmMain.Refresh()
                        Catch ex As System.Exception
                        End Try

                        If Left(Acad2011.DBXBlockName(lCount), 5) = "KNOW_" Then ' Add to Primary Knows
                            drPrimaryKnows = Data.ds.Tables("PrimaryKnows").NewRow
                            drPrimaryKnows.Item("Name") = Mid(Acad2011.DBXBlockName(lCount), 6)
                            Data.ds.Tables("PrimaryKnows").Rows.Add(drPrimaryKnows)
                        End If
                        lCount += 1
                    Loop
                    Acad2011.KillObjectDBX()
                ' Same steps, on the 2012 wrapper.
                Case 10
                    Try
                        Do
                        Loop Until Acad2012.IsQuiescent = True
                    Catch ex As System.Exception
                    End Try
                    lNumBlocks = Acad2012.DBXBlockCount()

                    Try
                        Data.ds.Tables("PrimaryKnows").Clear()
                    Catch ex As System.Exception
                    End Try

                    Try
                        newFrmMain.ProgressBar1.Visible = True
                        newFrmMain.ProgressBar1.Minimum = 0
                        newFrmMain.ProgressBar1.Maximum = lNumBlocks
                    Catch ex As System.Exception
                    End Try
                    Do While lCount <> lNumBlocks
                        Try
                            newFrmMain.ProgressBar1.Value = lCount
                            newFrmMain.BringToFront()
                            newFrmMain.Refresh()
                        Catch ex As System.Exception
                        End Try

                        If Left(Acad2012.DBXBlockName(lCount), 5) = "KNOW_" Then ' Add to Primary Knows
                            drPrimaryKnows = Data.ds.Tables("PrimaryKnows").NewRow
                            drPrimaryKnows.Item("Name") = Mid(Acad2012.DBXBlockName(lCount), 6)
                            Data.ds.Tables("PrimaryKnows").Rows.Add(drPrimaryKnows)
                        End If
                        lCount += 1
                    Loop
                    ' Released before the result is set to True, so a release error is caught
                    ' below and the method returns False.
                    Acad2012.KillObjectDBX()
            End Select
            '-----------------------------------------------------------------------

            GetPrimKnow = True
        Catch ex As System.Exception
            ' The catch only releases ObjectDBX. The error is not shown and the result stays
            ' False.
            Select Case Data.Defaults.AcadVersion
                ' Version 5 has nothing to release.
                Case 5
                ' KillObjectDBX is called directly here, not through ReleaseDBX, so an error while
                ' releasing leaves this catch and reaches the caller.
                Case 6
                    Acad2008.KillObjectDBX()
                Case 7
                    Acad2009.KillObjectDBX()
                Case 8
                    Acad2010.KillObjectDBX()
                Case 9
                    Acad2011.KillObjectDBX()
                Case 10
                    Acad2012.KillObjectDBX()
            End Select
        End Try
    End Function
    ''' <summary>
    ''' Runs the same KNOW_ scan as GetPrimKnow but fills SecondaryKnows, with no quiescence wait or
    ''' progress bar. Errors go to ErrorWrapper and the result stays False.
    ''' </summary>
    Function GetSecKnow(ByVal psFileName1 As String) As Boolean
        ' Counters start at 0, and lNumBlocks is set from the wrapper in the chosen branch.
        Dim lNumBlocks As Integer, lCount As Integer
        ' Row under construction for each matching block.
        Dim drSecKnow As DataRow

        ' Errors end in the catch, which releases ObjectDBX and reports them. The result then
        ' stays False.
        Try

            ' Cleared first so a failed open leaves the table empty.
            Data.ds.Tables("SecondaryKnows").Clear()
            ' OpenDBXDoc catches and reports its own errors and returns normally. The count and
            ' scan below therefore run whether or not the open worked, and any wrapper error from
            ' them lands in this method's catch.
            OpenDBXDoc(psFileName1)
            '------------------------------------------------------------------------
            Select Case Data.Defaults.AcadVersion
                ' Version 5 opens nothing and still returns True, with the table empty.
                Case 5
                Case 6
                    ' Read straight after the open. The loop then visits indexes 0 to lNumBlocks -
                    ' 1.
                    lNumBlocks = Acad2008.DBXBlockCount()

                    Try
                        ' A second clear after the open. A failure here is ignored, so the scan
                        ' still runs.
                        Data.ds.Tables("SecondaryKnows").Clear()
                    Catch ex As System.Exception
                    End Try

                    ' Same bound test as GetPrimKnow, so a count of 0 skips the loop.
                    Do While lCount <> lNumBlocks
                        ' The test looks at the first five characters only. Under Option Compare
                        ' Binary, the Visual Basic default, know_Bracket would not match.
                        If Left(Acad2008.DBXBlockName(lCount), 5) = "KNOW_" Then ' Add to Secondary Knows
                            drSecKnow = Data.ds.Tables("SecondaryKnows").NewRow
                            ' Mid from position 6 keeps everything after the five-character
                            ' prefix, so KNOW_Bracket gives Bracket.
                            drSecKnow.Item("Name") = Mid(Acad2008.DBXBlockName(lCount), 6)
                            ' Rows are appended in block-index order.
                            Data.ds.Tables("SecondaryKnows").Rows.Add(drSecKnow)
                        End If
                        ' Counts every block, matched or not.
                        lCount += 1
                    Loop
                    ' Released on success before the result is set, so a release error reaches the
                    ' catch and the result stays False.
                    Acad2008.KillObjectDBX()


                ' Same scan, on the 2009 wrapper.
                Case 7
                    lNumBlocks = Acad2009.DBXBlockCount()

                    Try
                        Data.ds.Tables("SecondaryKnows").Clear()
                    Catch ex As System.Exception
                    End Try

                    Do While lCount <> lNumBlocks
                        If Left(Acad2009.DBXBlockName(lCount), 5) = "KNOW_" Then ' Add to Secondary Knows
                            drSecKnow = Data.ds.Tables("SecondaryKnows").NewRow
                            drSecKnow.Item("Name") = Mid(Acad2009.DBXBlockName(lCount), 6)
                            Data.ds.Tables("SecondaryKnows").Rows.Add(drSecKnow)
                        End If
                        lCount += 1
                    Loop
                    Acad2009.KillObjectDBX()

                ' Same scan, on the 2010 wrapper.
                Case 8
                    lNumBlocks = Acad2010.DBXBlockCount()

                    Try
                        Data.ds.Tables("SecondaryKnows").Clear()
                    Catch ex As System.Exception
                    End Try

                    Do While lCount <> lNumBlocks
                        If Left(Acad2010.DBXBlockName(lCount), 5) = "KNOW_" Then ' Add to Secondary Knows
                            drSecKnow = Data.ds.Tables("SecondaryKnows").NewRow
                            drSecKnow.Item("Name") = Mid(Acad2010.DBXBlockName(lCount), 6)
                            Data.ds.Tables("SecondaryKnows").Rows.Add(drSecKnow)
                        End If
                        lCount += 1
                    Loop
                    Acad2010.KillObjectDBX()
                ' Same scan, on the 2011 wrapper.
                Case 9
                    lNumBlocks = Acad2011.DBXBlockCount()

                    Try
                        Data.ds.Tables("SecondaryKnows").Clear()
                    Catch ex As System.Exception
                    End Try

                    Do While lCount <> lNumBlocks
                        If Left(Acad2011.DBXBlockName(lCount), 5) = "KNOW_" Then ' Add to Secondary Knows
                            drSecKnow = Data.ds.Tables("SecondaryKnows").NewRow
                            drSecKnow.Item("Name") = Mid(Acad2011.DBXBlockName(lCount), 6)
                            Data.ds.Tables("SecondaryKnows").Rows.Add(drSecKnow)
                        End If
                        lCount += 1
                    Loop
                    Acad2011.KillObjectDBX()
                ' Same scan, on the 2012 wrapper.
                Case 10
                    lNumBlocks = Acad2012.DBXBlockCount()

                    Try
                        Data.ds.Tables("SecondaryKnows").Clear()
                    Catch ex As System.Exception
                    End Try

                    Do While lCount <> lNumBlocks
                        If Left(Acad2012.DBXBlockName(lCount), 5) = "KNOW_" Then ' Add to Secondary Knows
                            drSecKnow = Data.ds.Tables("SecondaryKnows").NewRow
                            drSecKnow.Item("Name") = Mid(Acad2012.DBXBlockName(lCount), 6)
                            Data.ds.Tables("SecondaryKnows").Rows.Add(drSecKnow)
                        End If
                        lCount += 1
                    Loop
                    Acad2012.KillObjectDBX()
            End Select
            '-----------------------------------------------------------------------

            GetSecKnow = True
        Catch ex As System.Exception
            ' ReleaseDBX swallows its own errors, so the report below still runs even if the
            ' release fails.
            ReleaseDBX()
            ' Reported under the name GetSecKnow. Nothing is rethrown.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Function
    ''' <summary>
    ''' Opens the drawing through ObjectDBX, asks the wrapper whether scrap knowledge is present,
    ''' then releases the drawing. The result stays False for version 5, unknown versions and any
    ''' error.
    ''' </summary>
    Function DoesScrapKnowledgeExist(ByVal psFileName As String) As Boolean
        ' Errors end in the catch, which releases ObjectDBX and reports them.
        Try
            ' Set before anything else, so every path through the catch returns False.
            DoesScrapKnowledgeExist = False
            ' As with the other readers, a failed open is reported by OpenDBXDoc itself, and the
            ' query below still runs.
            OpenDBXDoc(psFileName)
            '------------------------------------------------------------------------
            Select Case Data.Defaults.AcadVersion
                ' Version 5 leaves the result False.
                Case 5
                Case 6
                    ' The answer is read while the drawing is still open. The file name goes to
                    ' the wrapper call as well.
                    DoesScrapKnowledgeExist = Acad2008.DoesScrapKnowledgeExist(psFileName)
                    ' Released only after the answer is stored. If the query throws, this line is
                    ' skipped and ReleaseDBX in the catch does the release.
                    Acad2008.KillObjectDBX()
                Case 7
                    DoesScrapKnowledgeExist = Acad2009.DoesScrapKnowledgeExist(psFileName)
                    Acad2009.KillObjectDBX()
                Case 8
                    DoesScrapKnowledgeExist = Acad2010.DoesScrapKnowledgeExist(psFileName)
                    Acad2010.KillObjectDBX()
                Case 9
                    DoesScrapKnowledgeExist = Acad2011.DoesScrapKnowledgeExist(psFileName)
                    Acad2011.KillObjectDBX()
                Case 10
                    DoesScrapKnowledgeExist = Acad2012.DoesScrapKnowledgeExist(psFileName)
                    Acad2012.KillObjectDBX()
            End Select
            '-----------------------------------------------------------------------
        Catch ex As System.Exception
            ' Releases whatever ObjectDBX state the failed branch left behind, ignoring errors
            ' while doing so.
            ReleaseDBX()
            ' Reported under this method's name, and the caller gets False.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Function

    ''' <summary>
    ''' Returns the post-processor file name: the wrapper's post name with .$PP appended. For
    ''' example, ROUTER gives ROUTER.$PP. Version 5 and unknown versions have no case here and
    ''' return Nothing, as does any error.
    ''' </summary>
    Function GetPost(ByVal psFileName1 As String) As String
        ' Stays Nothing unless a version branch assigns it.
        Dim sTmp As String

        ' Errors end in the catch. GetPost is then never assigned and returns Nothing.
        Try
            ' open the file
            OpenDBXDoc(psFileName1)
            '------------------------------------------------------------------------
            Select Case Data.Defaults.AcadVersion
                ' Unlike most methods here there is no Case 5, but the effect is the same: no call
                ' is made.
                Case 6
                    ' With String operands, + joins the two strings, the same as &.
                    sTmp = Acad2008.GetPost(psFileName1) + ".$PP"
                    ' Released after the name is read. A failure in GetPost skips this line and
                    ' leaves the release to the catch.
                    Acad2008.KillObjectDBX()
                Case 7
                    sTmp = Acad2009.GetPost(psFileName1) + ".$PP"
                    Acad2009.KillObjectDBX()
                Case 8
                    sTmp = Acad2010.GetPost(psFileName1) + ".$PP"
                    Acad2010.KillObjectDBX()
                Case 9
                    sTmp = Acad2011.GetPost(psFileName1) + ".$PP"
                    Acad2011.KillObjectDBX()
                Case 10
                    sTmp = Acad2012.GetPost(psFileName1) + ".$PP"
                    Acad2012.KillObjectDBX()
            End Select
            '------------------------------------------------------------------------
            GetPost = sTmp
        Catch ex As System.Exception
            ' Releases ObjectDBX when the lookup failed partway.
            ReleaseDBX()
            ' Reported and not rethrown, so the caller has to check for Nothing.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Function
    ''' <summary>
    ''' Reading this waits for AutoCAD to be quiescent and hides it as a side effect. Assignments
    ''' are ignored. Unknown versions give an empty string, while version 5 gives Nothing.
    ''' </summary>
    Public Property DefaultACADPrinter() As String
        Get
            ' Reads the printer from the active wrapper each time. The value is not cached in
            ' mACADPrinter.
            Select Case Data.Defaults.AcadVersion
                ' Version 5 leaves the return value unassigned.
                Case 5
                Case 6
                    ' Unlike the waits in GetPrimKnow, this one has no Try, so an error from
                    ' IsQuiescent leaves the getter and reaches the caller.
                    Do
                    Loop Until Acad2008.IsQuiescent = True
                    ' Hidden on every read, even if a caller had just shown AutoCAD with ShowACAD.
                    Acad2008.Visible(False)
                    ' The wrapper's printer value is returned. This property does not write it to
                    ' dvSystemDefaults as the setup methods do.
                    DefaultACADPrinter = Acad2008.Printer()
                Case 7
                    ' Same steps on the 2009 wrapper.
                    Do
                    Loop Until Acad2009.IsQuiescent = True
                    Acad2009.Visible(False)
                    DefaultACADPrinter = Acad2009.Printer()
                Case 8
                    Do
                    Loop Until Acad2010.IsQuiescent = True
                    Acad2010.Visible(False)
                    DefaultACADPrinter = Acad2010.Printer()
                Case 9
                    Do
                    Loop Until Acad2011.IsQuiescent = True
                    Acad2011.Visible(False)
                    DefaultACADPrinter = Acad2011.Printer()
                Case 10
                    Do
                    Loop Until Acad2012.IsQuiescent = True
                    Acad2012.Visible(False)
                    DefaultACADPrinter = Acad2012.Printer()
                Case Else
                    ' The only branch that returns an empty string rather than Nothing.
                    DefaultACADPrinter = ""
            End Select
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    ''' <summary>
    ''' Shared target of every version's ARXLoaded handler, so a change here applies to all five
    ''' wrappers at once.
    ''' </summary>
    Private Sub ARXLoaded(ByVal AppName As String)
        Try
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Shared target of the ARXUnloaded handlers of all five wrappers.
    ''' </summary>
    Private Sub ARXUnloaded(ByVal AppName As String)
        Try
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Shared target of the BeginCommand handlers of all five wrappers.
    ''' </summary>
    Private Sub BeginCommand(ByVal CommandName As String)
        Try
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Shared target of the BeginLisp handlers of all five wrappers.
    ''' </summary>
    Private Sub BeginLisp(ByVal FirstLine As String)
        Try
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Handles each version's BeginExit event. Unless bStartingExit is set, it vetoes the exit.
    ''' AutoCAD is left running, hidden and minimized, with a single document open.
    ''' </summary>
    Private Sub BeginQuit(ByRef Cancel As Boolean, ByVal version As Int32)
        ' If an error occurs before the veto step, it is reported and Cancel keeps the value it
        ' was passed with.
        Try
            ' Branches on the version argument, so each case uses the wrapper that raised the
            ' event.
            Select Case version
                ' Version 5 does nothing and leaves Cancel as passed.
                Case 5
                Case 6
                    ' When bStartingExit is True the exit goes ahead, and Cancel is left as it was
                    ' passed in.
                    If bStartingExit = True Then
                        Exit Sub
                    End If

                    ' Called with False before the document is added, as in the setup and shutdown
                    ' methods.
                    Acad2008.SingleDocMode(False)
                    ' Adding a document first makes DocCount at least 1, so the loop below can
                    ' stop at exactly 1. Starting from 0, closing documents could never bring the
                    ' count to 1.
                    Acad2008.DocAdd()
                    ' Closes from the highest index down, so document 0 is the one kept.
                    Do Until Acad2008.DocCount = 1
                        ' The highest index is closed on each pass. With 3 documents after DocAdd,
                        ' index 2 closes, then index 1, and the loop stops at a count of 1.
                        Acad2008.DocClose(Acad2008.DocCount - 1)
                    Loop
                    ' MinimizeWindow chooses its wrapper from the configured version, so it acts
                    ' on this window only when that version equals the version argument.
                    MinimizeWindow()
                    ' Hidden after minimizing, so the instance that stays running is not shown.
                    Acad2008.Visible(False)
                    ' Cancel is ByRef, so setting it hands the veto back to the wrapper that
                    ' raised BeginExit.
                    Cancel = True
                    ' The allow path returns before this line, so after a permitted exit the flag
                    ' remains True for any later BeginExit.
                    bStartingExit = False
                ' Same veto steps, on the 2009 wrapper.
                Case 7
                    If bStartingExit = True Then
                        Exit Sub
                    End If

                    Acad2009.SingleDocMode(False)
                    Acad2009.DocAdd()
                    Do Until Acad2009.DocCount = 1
                        Acad2009.DocClose(Acad2009.DocCount - 1)
                    Loop
                    MinimizeWindow()
                    Acad2009.Visible(False)
                    Cancel = True
                    bStartingExit = False
                ' Same veto steps, on the 2010 wrapper.
                Case 8
                    If bStartingExit = True Then
                        Exit Sub
                    End If

                    Acad2010.SingleDocMode(False)
                    Acad2010.DocAdd()
                    Do Until Acad2010.DocCount = 1
                        Acad2010.DocClose(Acad2010.DocCount - 1)
                    Loop
                    MinimizeWindow()
                    Acad2010.Visible(False)
                    Cancel = True
                    bStartingExit = False
                ' Veto steps on the 2011 wrapper.
                Case 9
                    If bStartingExit = True Then
                        Exit Sub
                    End If

                    ' Versions 9 and 10 skip the SingleDocMode call that versions 6 to 8 make
                    ' before adding a document.
                    Acad2011.DocAdd()
                    Do Until Acad2011.DocCount = 1
                        Acad2011.DocClose(Acad2011.DocCount - 1)
                    Loop
                    MinimizeWindow()
                    Acad2011.Visible(False)
                    Cancel = True
                    bStartingExit = False
                    ' Ends the method at the same point that reaching End Select would, since
                    ' nothing follows inside the Try.
                    Exit Sub
                ' Veto steps on the 2012 wrapper, as for version 9.
                Case 10
                    If bStartingExit = True Then
                        Exit Sub
                    End If

                    Acad2012.DocAdd()
                    Do Until Acad2012.DocCount = 1
                        Acad2012.DocClose(Acad2012.DocCount - 1)
                    Loop
                    MinimizeWindow()
                    Acad2012.Visible(False)
                    Cancel = True
                    bStartingExit = False
                    Exit Sub
            End Select

        Catch ex As System.Exception
            ' Reported under the name BeginQuit.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Shared target of the EndCommand handlers of all five wrappers.
    ''' </summary>
    Private Sub EndCommand(ByVal CommandName As String)
        Try
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub

    '--------------------------------------------------------------------------------
    ' Function     : KillACADInstance
    ' Description  : This kills the current instance of ACAD that was previously opened
    ' Parameters   : None
    ' Calls        : KillACADByProcessID
    '--------------------------------------------------------------------------------
    Public Function KillACADInstance() As Boolean
        ' AutoCAD is shown and its dimensions restored before its documents are closed.
        Select Case Data.Defaults.AcadVersion
            ' Version 5 skips all wrapper steps but still goes on to the process kill below.
            Case 5
            Case 6
                ' Shown first, before the dimensions are restored and the documents closed.
                Acad2008.Visible(True)

                ' Takes no arguments, so AcadHeight and AcadWidth in this class are not passed to
                ' it.
                Acad2008.RestoreAcadDimensions()
                ' With no document open, one is added first, so the close loop below starts from
                ' at least one document.
                If Acad2008.DocCount = 0 Then
                    Acad2008.DocAdd()
                End If
                ' Errors while waiting or closing are ignored, so Dispose and the process kill
                ' below still run.
                Try
                    ' Waits with no timeout until the wrapper reports quiescent. An error here
                    ' jumps past the closes to Dispose.
                    Do
                    Loop Until Acad2008.IsQuiescent = True
                    ' Called before the close loop, as in the other shutdown and setup steps.
                    Acad2008.SingleDocMode(False)
                    ' Index 0 is closed on each pass until none remain. For 2 open documents that
                    ' takes two passes.
                    Do While Acad2008.DocCount > 0
                        Acad2008.DocClose(0)
                    Loop
                Catch ex As System.Exception
                End Try

                ' Disposed after the documents are closed. An error here is not caught, so the
                ' process kill below is skipped.
                Acad2008.Dispose()
                ' Setting a WithEvents field to Nothing also unhooks its Handles event methods.
                Acad2008 = Nothing

            ' Version 7 calls SingleDocMode before the quiescence wait, the reverse of the other
            ' versions.
            Case 7
                Acad2009.Visible(True)

                Acad2009.RestoreAcadDimensions()
                If Acad2009.DocCount = 0 Then
                    Acad2009.DocAdd()
                End If
                Try
                    Acad2009.SingleDocMode(False)
                    Do
                    Loop Until Acad2009.IsQuiescent = True
                    Do While Acad2009.DocCount > 0
                        Acad2009.DocClose(0)
                    Loop
                Catch ex As System.Exception
                End Try

                ' Shown again after the closes, a step the version 6 branch does not take.
                Acad2009.Visible(True)
                ' Disposed, and then the field is cleared, which also unhooks its event handlers.
                Acad2009.Dispose()
                Acad2009 = Nothing
            ' Same shutdown as version 7, but with the wait before SingleDocMode.
            Case 8
                Acad2010.Visible(True)

                Acad2010.RestoreAcadDimensions()
                If Acad2010.DocCount = 0 Then
                    Acad2010.DocAdd()
                End If
                Try
                    Do
                    Loop Until Acad2010.IsQuiescent = True
                    Acad2010.SingleDocMode(False)
                    Do While Acad2010.DocCount > 0
                        Acad2010.DocClose(0)
                    Loop
                Catch ex As System.Exception
                End Try

                Acad2010.Visible(True)
                Acad2010.Dispose()
                Acad2010 = Nothing
            ' Same shutdown on the 2011 wrapper.
            Case 9
                Acad2011.Visible(True)

                Acad2011.RestoreAcadDimensions()
                If Acad2011.DocCount = 0 Then
                    Acad2011.DocAdd()
                End If
                Try
                    Do
                    Loop Until Acad2011.IsQuiescent = True
                    Acad2011.SingleDocMode(False)
                    Do While Acad2011.DocCount > 0
                        Acad2011.DocClose(0)
                    Loop
                Catch ex As System.Exception
                End Try

                Acad2011.Visible(True)
                Acad2011.Dispose()
                Acad2011 = Nothing
            ' Same shutdown on the 2012 wrapper.
            Case 10
                Acad2012.Visible(True)

                Acad2012.RestoreAcadDimensions()
                If Acad2012.DocCount = 0 Then
                    Acad2012.DocAdd()
                End If
                Try
                    Do
                    Loop Until Acad2012.IsQuiescent = True
                    Acad2012.SingleDocMode(False)
                    Do While Acad2012.DocCount > 0
                        Acad2012.DocClose(0)
                    Loop
                Catch ex As System.Exception
                End Try

                Acad2012.Visible(True)
                Acad2012.Dispose()
                Acad2012 = Nothing
        End Select
        ' Runs for every version, including 5 and unknown values, using the process ID recorded in
        ' New.
        KillAcadByProcessID(My.Application.nACADProcessID, True)
        ' True is returned on every path that gets this far. Errors from the unguarded wrapper
        ' calls above leave the method as exceptions instead.
        KillACADInstance = True
    End Function

    '--------------------------------------------------------------------------------
    ' Function     : CloseAllDocs
    ' Description  : This cycles through the open documents in ACAD and closes them
    '--------------------------------------------------------------------------------
    Public Sub CloseAllDocs()
        ' Turns file and command dialogs back on by setting FileDia and CmdDia to 1. It then
        ' closes the active document until one remains, applies window state 2 and hides AutoCAD.
        ' Any error silently ends that version's steps and leaves the later ones undone.
        Select Case Data.Defaults.AcadVersion
            ' Version 5 changes nothing.
            Case 5
            Case 6
                ' With evaluates Acad2008 once, and each dotted call below goes to that wrapper.
                With Acad2008
                    Try
                        ' Set to 1 directly. The values the setup methods saved in Data.Defaults
                        ' are not used here.
                        .SetVariable("FileDia", 1)
                        .SetVariable("CmdDia", 1)
                        ' Called before the close loop, as in the other document steps.
                        .SingleDocMode(False)
                        ' Closes the active document on each pass until one remains, so which
                        ' drawing survives depends on which is active, not on a fixed index.
                        Do Until .DocCount = 1
                            .ActiveDocClose()
                        Loop
                        ' Applies the same window state value that the setup methods use.
                        .WindowState(2)
                        .Visible(False)
                    Catch ex As System.Exception
                    End Try
                End With
            ' Same steps on the 2009 wrapper.
            Case 7
                With Acad2009
                    Try
                        .SetVariable("FileDia", 1)
                        .SetVariable("CmdDia", 1)
                        .SingleDocMode(False)
                        Do Until .DocCount = 1
                            .ActiveDocClose()
                        Loop
                        .WindowState(2)
                        .Visible(False)
                    Catch ex As System.Exception
                    End Try
                End With
            ' Same steps on the 2010 wrapper.
            Case 8
                With Acad2010
                    Try
                        .SetVariable("FileDia", 1)
                        .SetVariable("CmdDia", 1)
                        .SingleDocMode(False)
                        Do Until .DocCount = 1
                            .ActiveDocClose()
                        Loop
                        .WindowState(2)
                        .Visible(False)
                    Catch ex As System.Exception
                    End Try
                End With
            ' Same steps on the 2011 wrapper.
            Case 9
                With Acad2011
                    Try
                        .SetVariable("FileDia", 1)
                        .SetVariable("CmdDia", 1)
                        .SingleDocMode(False)
                        Do Until .DocCount = 1
                            .ActiveDocClose()
                        Loop
                        .WindowState(2)
                        .Visible(False)
                    Catch ex As System.Exception
                    End Try
                End With
            ' Same steps on the 2012 wrapper.
            Case 10
                With Acad2012
                    Try
                        .SetVariable("FileDia", 1)
                        .SetVariable("CmdDia", 1)
                        .SingleDocMode(False)
                        Do Until .DocCount = 1
                            .ActiveDocClose()
                        Loop
                        .WindowState(2)
                        .Visible(False)
                    Catch ex As System.Exception
                    End Try
                End With
        End Select
    End Sub

    '--------------------------------------------------------------------------------
    ' Function     : HideACAD
    ' Description  : Hides an instance of AutoCAD
    '--------------------------------------------------------------------------------
    Public Sub HideACAD()
        ' Only visibility changes. Documents and window state are left alone.
        Select Case Data.Defaults.AcadVersion
            ' Version 5 does nothing.
            Case 5
            Case 6
                Acad2008.Visible(False)
            Case 7
                Acad2009.Visible(False)
            Case 8
                Acad2010.Visible(False)
            Case 9
                Acad2011.Visible(False)
            Case 10
                Acad2012.Visible(False)
        End Select
    End Sub

    '--------------------------------------------------------------------------------
    ' Function     : ShowACAD
    ' Description  : Shows an instance of AutoCAD
    '--------------------------------------------------------------------------------
    Public Sub ShowACAD()
        ' Only visibility changes. Unlike KillACADInstance, the dimensions are not restored.
        Select Case Data.Defaults.AcadVersion
            ' Version 5 does nothing.
            Case 5
            Case 6
                Acad2008.Visible(True)
            Case 7
                Acad2009.Visible(True)
            Case 8
                Acad2010.Visible(True)
            Case 9
                Acad2011.Visible(True)
            Case 10
                Acad2012.Visible(True)
        End Select
    End Sub

    '--------------------------------------------------------------------------------
    ' Function     : ReadShapeDoneLayers
    ' Description  : Opens the shapedone file through ObjectDBX and releases it
    ' Parameters   : psFileName - the current file name
    '--------------------------------------------------------------------------------
    Function ReadShapeDoneLayers(ByVal psFileName As String) As Integer
        ' lNumBlocks is never assigned, so it stays 0 and every loop below ends before its first
        ' pass.
        Dim lNumBlocks As Integer, lCount As Integer

        ' Errors are reported in the catch. The function result is never assigned, so callers get
        ' 0.
        Try
            ' Open the current file ----------------------------------------------------------
            OpenDBXDoc(psFileName)
            '------------------------------------------------------------------------
            Select Case Data.Defaults.AcadVersion
                ' Version 5 opens nothing and has no wrapper to release.
                Case 5
                    Do While lCount <> lNumBlocks
                        lCount += 1
                    Loop
                ' The drawing is opened and then released, with nothing read from it in between.
                Case 6
                    Do While lCount <> lNumBlocks
                        lCount += 1
                    Loop
                    ' Released after the loop. If the release throws, the catch reports it and
                    ' nothing else is released.
                    Acad2008.KillObjectDBX()
                Case 7
                    Do While lCount <> lNumBlocks
                        lCount += 1
                    Loop
                    Acad2009.KillObjectDBX()
                Case 8
                    Do While lCount <> lNumBlocks
                        lCount += 1
                    Loop
                    Acad2010.KillObjectDBX()
                Case 9
                    Do While lCount <> lNumBlocks
                        lCount += 1
                    Loop
                    Acad2011.KillObjectDBX()
                Case 10
                    Do While lCount <> lNumBlocks
                        lCount += 1
                    Loop
                    Acad2012.KillObjectDBX()
            End Select
        Catch ex As System.Exception
            ' Reported under this method's name and not rethrown.
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Function
    ''' <summary>
    ''' Builds the wrapper for the configured version, then records the AutoCAD process ID for
    ''' KillACADInstance. Versions 6 and 7 only show a message here, and 5 does nothing. Any failure
    ''' is shown in a message box and the object is still created.
    ''' </summary>
    Public Sub New()

        ' Runs outside the Try, so an error here leaves New as an exception instead of a message
        ' box.
        Utilities = New rcMiscFunctions.clsUtility

        Try
            ' Only the branch for the configured version runs, so at most one wrapper field is
            ' assigned.
            Select Case Data.Defaults.AcadVersion
                ' Version 5 builds no wrapper.
                Case 5
                Case 6
                    ' Only a message. SetupACAD2008 is not called, so Acad2008 stays unassigned.
                    MsgBox("AutoCAD 2008 is not supported in this version of Automation")
                Case 7
                    ' Only a message, and Acad2009 stays unassigned.
                    MsgBox("AutoCAD 2009 is not supported in this version of Automation")
                Case 8
                    ' The setup methods catch and show their own errors. A failure there does not
                    ' reach the catch below, and the process ID is still read.
                    SetupACAD2010()
                Case 9
                    SetupACAD2011()
                Case 10
                    SetupACAD2012()
            End Select
            ' Read after the version setup has run. KillACADInstance later passes this ID to
            ' KillAcadByProcessID.
            My.Application.nACADProcessID = My.Application.GetACADProcessID()

        Catch ex As System.Exception
            ' Shows the error text, and the object is still returned to the caller.
            MsgBox("clsObjectDBX module New failed with the following error: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the drawing's layer names. ReDim to DBXLayerCount makes one slot more than there are
    ''' layers, so the last element stays Nothing. For example, 3 layers give indexes 0 to 3 with
    ''' index 3 empty. Wrapper errors release ObjectDBX and then reach the caller. Version 5
    ''' returns Nothing.
    ''' </summary>
    Public Function GetPartLayers(ByVal pstrDrawing As String) As String()
        ' Loop index over layer positions.
        Dim lDBXCount As Integer
        ' Stays Nothing until a version branch sizes it.
        Dim strTemp() As String

        '--------------------------------------------------------------------------------------
        Try
            ' A failed open is reported inside OpenDBXDoc and the calls below still run. A wrapper
            ' error from them goes to the catch.
            OpenDBXDoc(pstrDrawing)
            Select Case Data.Defaults.AcadVersion
                ' Version 5 returns Nothing.
                Case 5
                Case 6
                    ReDim strTemp(Acad2008.DBXLayerCount())
                    ' The For bound is evaluated once, when the loop starts. With 0 layers the
                    ' range 0 to -1 is empty, and the array still holds one slot, left Nothing.
                    For lDBXCount = 0 To Acad2008.DBXLayerCount() - 1
                        strTemp(lDBXCount) = Acad2008.DBXLayerName(lDBXCount)
                    Next lDBXCount
                    ' Released before the array is returned. If the release throws, the catch
                    ' releases again and rethrows.
                    Acad2008.KillObjectDBX()
                    GetPartLayers = strTemp
                Case 7
                    ' Same steps on the 2009 wrapper.
                    ReDim strTemp(Acad2009.DBXLayerCount())
                    For lDBXCount = 0 To Acad2009.DBXLayerCount() - 1
                        strTemp(lDBXCount) = Acad2009.DBXLayerName(lDBXCount)
                    Next lDBXCount
                    Acad2009.KillObjectDBX()
                    GetPartLayers = strTemp
                Case 8
                    ' Same steps on the 2010 wrapper.
                    ReDim strTemp(Acad2010.DBXLayerCount())
                    For lDBXCount = 0 To Acad2010.DBXLayerCount() - 1
                        strTemp(lDBXCount) = Acad2010.DBXLayerName(lDBXCount)
                    Next lDBXCount
                    Acad2010.KillObjectDBX()
                    GetPartLayers = strTemp
                Case 9
                    ' Same steps on the 2011 wrapper.
                    ReDim strTemp(Acad2011.DBXLayerCount())
                    For lDBXCount = 0 To Acad2011.DBXLayerCount() - 1
                        strTemp(lDBXCount) = Acad2011.DBXLayerName(lDBXCount)
                    Next lDBXCount
                    Acad2011.KillObjectDBX()
                    GetPartLayers = strTemp
                Case 10
                    ' Same steps on the 2012 wrapper.
                    ReDim strTemp(Acad2012.DBXLayerCount())
                    For lDBXCount = 0 To Acad2012.DBXLayerCount() - 1
                        strTemp(lDBXCount) = Acad2012.DBXLayerName(lDBXCount)
                    Next lDBXCount
                    Acad2012.KillObjectDBX()
                    GetPartLayers = strTemp
            End Select
        Catch ex As System.Exception
            ' Releases ObjectDBX first, ignoring errors, before the exception moves on.
            ReleaseDBX()
            ' Throw with no operand rethrows the caught exception with its original stack trace,
            ' unlike the other readers, which only report.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Releases the ObjectDBX document of the active wrapper. Errors while releasing are ignored.
    ''' </summary>
    Private Sub ReleaseDBX()
        ' Any release error is swallowed, so a caller already inside a catch can go on to report
        ' the first error.
        Try
            ' No Case 5 and no Case Else, so those values release nothing.
            Select Case Data.Defaults.AcadVersion
                Case 6
                    ' The same call each reader makes on success.
                    Acad2008.KillObjectDBX()
                Case 7
                    Acad2009.KillObjectDBX()
                Case 8
                    Acad2010.KillObjectDBX()
                Case 9
                    Acad2011.KillObjectDBX()
                Case 10
                    Acad2012.KillObjectDBX()
            End Select
        Catch ex As System.Exception
        End Try
    End Sub
    ''' <summary>
    ''' Passes the file name straight to the wrapper, with no OpenDBXDoc or KillObjectDBX here.
    ''' Version 5 returns False.
    ''' </summary>
    Public Function ReadShapeDoneNoRotationLayer(ByVal sShapeDoneFile As String) As Boolean
        ' There is no Try here, so wrapper errors reach the caller.
        Select Case Data.Defaults.AcadVersion
            ' Version 5 returns the default False.
            Case 5
            Case 6
                ' The wrapper's answer is returned as is.
                ReadShapeDoneNoRotationLayer = Acad2008.ReadShapeDoneNoRotationLayer(sShapeDoneFile)
            Case 7
                ReadShapeDoneNoRotationLayer = Acad2009.ReadShapeDoneNoRotationLayer(sShapeDoneFile)
            Case 8
                ReadShapeDoneNoRotationLayer = Acad2010.ReadShapeDoneNoRotationLayer(sShapeDoneFile)
            Case 9
                ReadShapeDoneNoRotationLayer = Acad2011.ReadShapeDoneNoRotationLayer(sShapeDoneFile)
            Case 10
                ReadShapeDoneNoRotationLayer = Acad2012.ReadShapeDoneNoRotationLayer(sShapeDoneFile)
        End Select
    End Function
    ''' <summary>
    ''' The Boolean result is never assigned, so callers always get False.
    ''' </summary>
    Public Function MinimizeWindow() As Boolean
        ' Called by BeginQuit and by each SetupACAD method, as well as by outside callers.
        Select Case Data.Defaults.AcadVersion
            ' Version 5 does nothing.
            Case 5
            Case 6
                Acad2008.MinimizeWindow()
            Case 7
                Acad2009.MinimizeWindow()
            Case 8
                Acad2010.MinimizeWindow()
            Case 9
                Acad2011.MinimizeWindow()
            Case 10
                Acad2012.MinimizeWindow()
        End Select
    End Function
    ''' <summary>
    ''' The Boolean result is never assigned, so callers always get False.
    ''' </summary>
    Public Function MaximizeWindow() As Boolean
        ' Same dispatch as MinimizeWindow, calling each wrapper's MaximizeWindow.
        Select Case Data.Defaults.AcadVersion
            Case 5
            Case 6
                Acad2008.MaximizeWindow()
            Case 7
                Acad2009.MaximizeWindow()
            Case 8
                Acad2010.MaximizeWindow()
            Case 9
                Acad2011.MaximizeWindow()
            Case 10
                Acad2012.MaximizeWindow()
        End Select
    End Function


    ''' <summary>
    ''' Starts AutoCAD through the wrapper and leaves it hidden and minimized. FileDia, CmdDia,
    ''' window state and printer are recorded before anything is changed. Each step first waits for
    ''' the wrapper to report quiescent, with no timeout.
    ''' </summary>
    Private Sub SetupACAD2008()
        ' The outer Try covers the steps after initialisation. Any error there shows one message
        ' box and ends the setup.
        Try
            ' Inner Try for creating and starting the wrapper.
            Try

                ' The field is assigned before ClearACADStack and InitACAD run, so it holds the
                ' wrapper even when they fail. Assigning a WithEvents field connects its Handles
                ' methods.
                Acad2008 = New rcAcad2008.clsACAD2008
                ' Runs on the new wrapper before InitACAD, in the same order in every setup
                ' method.
                Acad2008.ClearACADStack()
                Acad2008.InitACAD()
            Catch ex As System.Exception
                ' GetCurrentMethod.Name gives SetupACAD2008, so the message names the setup that
                ' failed.
                MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & " has thrown the following error at the initialization section: " & ex.Message)
                ' If creating the wrapper or InitACAD fails, the error is shown and the rest of
                ' the setup is skipped.
                Exit Sub
            End Try
            ' Every step below goes to Acad2008, and each one is preceded by a wait on
            ' IsQuiescent.
            With Acad2008
                ' A busy wait with no sleep. AutoCAD must report quiescent before the first read.
                Do
                Loop Until .IsQuiescent = True
                ' These values are saved before any change. CloseAllDocs later sets both variables
                ' to 1.
                Data.Defaults.FileDia = .GetVariable("FileDia")
                Do
                Loop Until .IsQuiescent = True
                Data.Defaults.CmdDia = .GetVariable("CmdDia")
                Do
                Loop Until .IsQuiescent = True
                ' SaveSetting writes to the per-user Visual Basic settings area of the registry,
                ' under this application and section name.
                SaveSetting("Mac2Code", "AcadSettings", "WindowState", .WindowState())
                Do
                Loop Until .IsQuiescent = True
                ' Called after the settings are saved and before the printer is read.
                .SingleDocMode(False)
                Do
                Loop Until .IsQuiescent = True
                ' The printer goes into the first row of dvSystemDefaults. If that row is missing
                ' this throws, and the outer catch shows the error.
                Data.dvSystemDefaults(0)("DefaultPrinter") = .Printer()
                Do
                Loop Until .IsQuiescent = True
                ' With more than one document open, only the one at index 1 is closed. With
                ' exactly one, a new document is added and index 0 closed, so the starting drawing
                ' is replaced by the new one. With none, the added document is the one closed.
                If .DocCount > 1 Then
                    Do
                    Loop Until .IsQuiescent = True
                    ' With 3 documents open, only index 1 is closed, so 2 remain.
                    .DocClose(1)
                Else
                    Do
                    Loop Until .IsQuiescent = True
                    ' Added before index 0 is closed, so when one document was open the count does
                    ' not drop to zero at this step.
                    .DocAdd()
                    Do
                    Loop Until .IsQuiescent = True
                    .DocClose(0)
                End If
                Do
                Loop Until .IsQuiescent = True
                ' Applied after the original state was saved, so the saved value predates this
                ' change.
                .WindowState(2)
                Do
                Loop Until .IsQuiescent = True
                ' Hidden straight after the window state is set.
                .Visible(False)
                ' MinimizeWindow dispatches on Data.Defaults.AcadVersion rather than on this
                ' wrapper. Visible(False) is repeated after it so the window ends hidden.
                MinimizeWindow()
                .Visible(False)
            End With
        Catch ex As System.Exception
            ' A failure after initialisation leaves Acad2008 assigned with only some steps done.
            ' For example, a missing first row in dvSystemDefaults stops the setup before the
            ' document and window steps.
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & " has thrown the following error: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same sequence as SetupACAD2008, using the 2009 wrapper.
    ''' </summary>
    Private Sub SetupACAD2009()
        ' Same error handling as SetupACAD2008.
        Try
            Try
                ' Assigned before initialisation, so the field holds the wrapper even if InitACAD
                ' fails.
                Acad2009 = New rcAcad2009.clsACAD2009
                Acad2009.ClearACADStack()
                Acad2009.InitACAD()
            Catch ex As System.Exception
                MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & " has thrown the following error at the initialization section: " & ex.Message)
                Exit Sub
            End Try
            With Acad2009
                Do
                Loop Until .IsQuiescent = True
                ' Overwrites the same Data.Defaults field as the other setups, since New runs only
                ' one setup.
                Data.Defaults.FileDia = .GetVariable("FileDia")
                Do
                Loop Until .IsQuiescent = True
                Data.Defaults.CmdDia = .GetVariable("CmdDia")
                Do
                Loop Until .IsQuiescent = True
                ' Every setup writes under the same key, so the last setup to run decides the
                ' stored value.
                SaveSetting("Mac2Code", "AcadSettings", "WindowState", .WindowState())
                Do
                Loop Until .IsQuiescent = True
                .SingleDocMode(False)
                Do
                Loop Until .IsQuiescent = True
                ' Writes to the first row of dvSystemDefaults. A missing row throws, and the outer
                ' catch reports it.
                Data.dvSystemDefaults(0)("DefaultPrinter") = .Printer()
                Do
                Loop Until .IsQuiescent = True
                ' Same document rule as SetupACAD2008.
                If .DocCount > 1 Then
                    Do
                    Loop Until .IsQuiescent = True
                    .DocClose(1)
                Else
                    Do
                    Loop Until .IsQuiescent = True
                    .DocAdd()
                    Do
                    Loop Until .IsQuiescent = True
                    .DocClose(0)
                End If
                Do
                Loop Until .IsQuiescent = True
                .WindowState(2)
                Do
                Loop Until .IsQuiescent = True
                .Visible(False)
                MinimizeWindow()
                .Visible(False)
            End With

        Catch ex As System.Exception
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & " has thrown the following error: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same sequence as SetupACAD2008, using the 2010 wrapper.
    ''' </summary>
    Private Sub SetupACAD2010()
        ' Reached from New for version 8.
        Try
            Try
                ' Assigned before initialisation, so the field keeps the wrapper even if InitACAD
                ' fails.
                Acad2010 = New rcAcad2010.clsACAD2010
                Acad2010.ClearACADStack()
                Acad2010.InitACAD()
            Catch ex As System.Exception
                MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & " has thrown the following error at the initialization section: " & ex.Message)
                Exit Sub
            End Try
            With Acad2010
                Do
                Loop Until .IsQuiescent = True
                ' Saved before any setting is changed.
                Data.Defaults.FileDia = .GetVariable("FileDia")
                Do
                Loop Until .IsQuiescent = True
                Data.Defaults.CmdDia = .GetVariable("CmdDia")
                Do
                Loop Until .IsQuiescent = True
                SaveSetting("Mac2Code", "AcadSettings", "WindowState", .WindowState())
                Do
                Loop Until .IsQuiescent = True
                .SingleDocMode(False)
                Do
                Loop Until .IsQuiescent = True
                Data.dvSystemDefaults(0)("DefaultPrinter") = .Printer()
                Do
                Loop Until .IsQuiescent = True
                ' Same document rule as SetupACAD2008.
                If .DocCount > 1 Then
                    Do
                    Loop Until .IsQuiescent = True
                    .DocClose(1)
                Else
                    Do
                    Loop Until .IsQuiescent = True
                    .DocAdd()
                    Do
                    Loop Until .IsQuiescent = True
                    .DocClose(0)
                End If
                Do
                Loop Until .IsQuiescent = True
                .WindowState(2)
                Do
                Loop Until .IsQuiescent = True
                .Visible(False)
                MinimizeWindow()
                .Visible(False)
            End With

        Catch ex As System.Exception
            ' Reported by message box only. New carries on and reads the process ID.
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & " has thrown the following error: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same sequence as SetupACAD2008, using the Acad2011 wrapper.
    ''' </summary>
    Private Sub SetupACAD2011()
        ' Reached from New for version 9.
        Try
            Try
                ' Assigned before initialisation, as in the other setups.
                Acad2011 = New rcAcad2011.clsACAD2011
                Acad2011.ClearACADStack()
                Acad2011.InitACAD()
            Catch ex As System.Exception
                MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & " has thrown the following error at the initialization section: " & ex.Message)
                Exit Sub
            End Try
            With Acad2011
                Do
                Loop Until .IsQuiescent = True
                Data.Defaults.FileDia = .GetVariable("FileDia")
                Do
                Loop Until .IsQuiescent = True
                Data.Defaults.CmdDia = .GetVariable("CmdDia")
                Do
                Loop Until .IsQuiescent = True
                SaveSetting("Mac2Code", "AcadSettings", "WindowState", .WindowState())
                Do
                Loop Until .IsQuiescent = True
                .SingleDocMode(False)
                Do
                Loop Until .IsQuiescent = True
                Data.dvSystemDefaults(0)("DefaultPrinter") = .Printer()
                Do
                Loop Until .IsQuiescent = True
                ' Same document rule as SetupACAD2008.
                If .DocCount > 1 Then
                    Do
                    Loop Until .IsQuiescent = True
                    .DocClose(1)
                Else
                    Do
                    Loop Until .IsQuiescent = True
                    .DocAdd()
                    Do
                    Loop Until .IsQuiescent = True
                    .DocClose(0)
                End If
                Do
                Loop Until .IsQuiescent = True
                .WindowState(2)
                Do
                Loop Until .IsQuiescent = True
                .Visible(False)
                MinimizeWindow()
                .Visible(False)
            End With

        Catch ex As System.Exception
            ' Message only, and New carries on.
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & " has thrown the following error: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same sequence as SetupACAD2008, using the 2012 wrapper.
    ''' </summary>
    Private Sub SetupACAD2012()
        ' Reached from New for version 10.
        Try
            Try
                ' Assigned before initialisation, as in the other setups.
                Acad2012 = New rcAcad2012.clsACAD2012
                Acad2012.ClearACADStack()
                Acad2012.InitACAD()
            Catch ex As System.Exception
                MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & " has thrown the following error at the initialization section: " & ex.Message)
                Exit Sub
            End Try
            With Acad2012
                Do
                Loop Until .IsQuiescent = True
                Data.Defaults.FileDia = .GetVariable("FileDia")
                Do
                Loop Until .IsQuiescent = True
                Data.Defaults.CmdDia = .GetVariable("CmdDia")
                Do
                Loop Until .IsQuiescent = True
                SaveSetting("Mac2Code", "AcadSettings", "WindowState", .WindowState())
                Do
                Loop Until .IsQuiescent = True
                .SingleDocMode(False)
                Do
                Loop Until .IsQuiescent = True
                Data.dvSystemDefaults(0)("DefaultPrinter") = .Printer()
                Do
                Loop Until .IsQuiescent = True
                ' Same document rule as SetupACAD2008.
                If .DocCount > 1 Then
                    Do
                    Loop Until .IsQuiescent = True
                    .DocClose(1)
                Else
                    Do
                    Loop Until .IsQuiescent = True
                    .DocAdd()
                    Do
                    Loop Until .IsQuiescent = True
                    .DocClose(0)
                End If
                Do
                Loop Until .IsQuiescent = True
                .WindowState(2)
                Do
                Loop Until .IsQuiescent = True
                .Visible(False)
                MinimizeWindow()
                .Visible(False)
            End With

        Catch ex As System.Exception
            ' Message only, and New carries on.
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & " has thrown the following error: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Acts only for versions 6 and 7. All other versions do nothing.
    ''' </summary>
    Public Sub RetroMinimize()
        ' Calls the wrapper's MinimizeWindow directly for versions 6 and 7, without going through
        ' this class's MinimizeWindow.
        Select Case Data.Defaults.AcadVersion
            ' Version 5 does nothing.
            Case 5
            Case 6
                Acad2008.MinimizeWindow()
            Case 7
                Acad2009.MinimizeWindow()
        End Select
    End Sub

    ''' <summary>
    ''' Each version's event handlers forward to the shared private methods and report anything
    ''' those methods throw.
    ''' </summary>
    Private Sub Acad2008_ARXLoaded(ByVal AppName As String) Handles Acad2008.ARXLoaded
        Try
            ' The inner method catches its own errors, so this catch sees only errors from making
            ' the call itself.
            ARXLoaded(AppName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    Private Sub Acad2008_ARXUnloaded(ByVal AppName As String) Handles Acad2008.ARXUnloaded
        Try
            ' Same forwarding, for ARXUnloaded.
            ARXUnloaded(AppName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    Private Sub Acad2008_BeginCommand(ByVal CommandName As String) Handles Acad2008.BeginCommand
        Try
            ' Forwards the command name unchanged.
            BeginCommand(CommandName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    Private Sub Acad2008_BeginLisp(ByVal FirstLine As String) Handles Acad2008.BeginLisp
        Try
            ' Forwards FirstLine unchanged.
            BeginLisp(FirstLine)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Passes its own version number, so BeginQuit branches on the wrapper that raised the event,
    ''' not on Data.Defaults.AcadVersion.
    ''' </summary>
    Private Sub Acad2008_BeginExit(ByRef Cancel As Boolean) Handles Acad2008.BeginExit
        Try
            ' The number must match the BeginQuit case that uses Acad2008. Any other number would
            ' run a different wrapper's branch.
            BeginQuit(Cancel, 6)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' FileName is ByRef, so a handler could change the name being opened. This one leaves it as
    ''' passed.
    ''' </summary>
    Private Sub Acad2008_BeginOpen(ByRef FileName As String) Handles Acad2008.BeginOpen

        Try
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Nothing runs for this event, though the handler stays subscribed while Acad2008 is assigned.
    ''' </summary>
    Private Sub Acad2008_DocExit() Handles Acad2008.DocExit
    End Sub
    Private Sub Acad2008_EndCommand(ByVal CommandName As String) Handles Acad2008.EndCommand
        Try
            ' Forwards the command name to EndCommand.
            EndCommand(CommandName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub

    Private Sub Acad2009_ARXLoaded(ByVal AppName As String) Handles Acad2009.ARXLoaded
        Try
            ' Same forwarding as the 2008 handler.
            ARXLoaded(AppName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    Private Sub Acad2009_ARXUnloaded(ByVal AppName As String) Handles Acad2009.ARXUnloaded
        Try
            ARXUnloaded(AppName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub
    Private Sub Acad2009_BeginCommand(ByVal CommandName As String) Handles Acad2009.BeginCommand
        Try
            BeginCommand(CommandName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    Private Sub Acad2009_BeginLisp(ByVal FirstLine As String) Handles Acad2009.BeginLisp
        Try
            BeginLisp(FirstLine)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    Private Sub Acad2009_BeginExit(ByRef Cancel As Boolean) Handles Acad2009.BeginExit
        Try
            ' 7 selects the Acad2009 branch of BeginQuit.
            BeginQuit(Cancel, 7)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' FileName is left as passed.
    ''' </summary>
    Private Sub Acad2009_BeginOpen(ByRef FileName As String) Handles Acad2009.BeginOpen
        Try
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Nothing runs for this event.
    ''' </summary>
    Private Sub Acad2009_DocExit() Handles Acad2009.DocExit
    End Sub
    Private Sub Acad2009_EndCommand(ByVal CommandName As String) Handles Acad2009.EndCommand
        Try
            EndCommand(CommandName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub

    Private Sub Acad2010_ARXLoaded(ByVal AppName As String) Handles Acad2010.ARXLoaded
        Try
            ARXLoaded(AppName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    Private Sub Acad2010_ARXUnloaded(ByVal AppName As String) Handles Acad2010.ARXUnloaded
        Try
            ARXUnloaded(AppName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub
    Private Sub Acad2010_BeginCommand(ByVal CommandName As String) Handles Acad2010.BeginCommand
        Try
            BeginCommand(CommandName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    Private Sub Acad2010_BeginLisp(ByVal FirstLine As String) Handles Acad2010.BeginLisp
        Try
            BeginLisp(FirstLine)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    Private Sub Acad2010_BeginExit(ByRef Cancel As Boolean) Handles Acad2010.BeginExit
        Try
            ' 8 selects the Acad2010 branch of BeginQuit.
            BeginQuit(Cancel, 8)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' FileName is left as passed.
    ''' </summary>
    Private Sub Acad2010_BeginOpen(ByRef FileName As String) Handles Acad2010.BeginOpen
        Try
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Nothing runs for this event.
    ''' </summary>
    Private Sub Acad2010_DocExit() Handles Acad2010.DocExit
    End Sub
    Private Sub Acad2010_EndCommand(ByVal CommandName As String) Handles Acad2010.EndCommand
        Try
            EndCommand(CommandName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub
    Private Sub Acad2011_ARXLoaded(ByVal AppName As String) Handles Acad2011.ARXLoaded
        Try
            ARXLoaded(AppName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    Private Sub Acad2011_ARXUnloaded(ByVal AppName As String) Handles Acad2011.ARXUnloaded
        Try
            ARXUnloaded(AppName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub
    Private Sub Acad2011_BeginCommand(ByVal CommandName As String) Handles Acad2011.BeginCommand
        Try
            BeginCommand(CommandName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    Private Sub Acad2011_BeginLisp(ByVal FirstLine As String) Handles Acad2011.BeginLisp
        Try
            BeginLisp(FirstLine)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    Private Sub Acad2011_BeginExit(ByRef Cancel As Boolean) Handles Acad2011.BeginExit
        Try
            ' 9 selects the Acad2011 branch of BeginQuit, which skips SingleDocMode.
            BeginQuit(Cancel, 9)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' FileName is left as passed.
    ''' </summary>
    Private Sub Acad2011_BeginOpen(ByRef FileName As String) Handles Acad2011.BeginOpen
        Try
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Nothing runs for this event.
    ''' </summary>
    Private Sub Acad2011_DocExit() Handles Acad2011.DocExit
    End Sub
    Private Sub Acad2011_EndCommand(ByVal CommandName As String) Handles Acad2011.EndCommand
        Try
            EndCommand(CommandName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub

    Private Sub Acad2012_ARXLoaded(ByVal AppName As String) Handles Acad2012.ARXLoaded
        Try
            ARXLoaded(AppName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    Private Sub Acad2012_ARXUnloaded(ByVal AppName As String) Handles Acad2012.ARXUnloaded
        Try
            ARXUnloaded(AppName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub
    Private Sub Acad2012_BeginCommand(ByVal CommandName As String) Handles Acad2012.BeginCommand
        Try
            BeginCommand(CommandName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    Private Sub Acad2012_BeginLisp(ByVal FirstLine As String) Handles Acad2012.BeginLisp
        Try
            BeginLisp(FirstLine)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    Private Sub Acad2012_BeginExit(ByRef Cancel As Boolean) Handles Acad2012.BeginExit
        Try
            ' 10 selects the Acad2012 branch of BeginQuit.
            BeginQuit(Cancel, 10)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' FileName is left as passed.
    ''' </summary>
    Private Sub Acad2012_BeginOpen(ByRef FileName As String) Handles Acad2012.BeginOpen
        Try
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Nothing runs for this event.
    ''' </summary>
    Private Sub Acad2012_DocExit() Handles Acad2012.DocExit
    End Sub
    Private Sub Acad2012_EndCommand(ByVal CommandName As String) Handles Acad2012.EndCommand
        Try
            ' Forwards the command name to EndCommand, as for the other versions.
            EndCommand(CommandName)
        Catch ex As System.Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try

    End Sub
End Class
