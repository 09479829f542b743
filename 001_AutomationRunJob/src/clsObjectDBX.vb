Option Strict Off
Option Explicit On

Public Class clsObjectDBX
    Private Const MODULE_NAME As String = "clsObjectDBX"
    ''' <summary>
    ''' Holds whatever is assigned through the Doc property, which takes and returns a String even
    ''' though this field is typed Object.
    ''' </summary>
    Private oDoc As Object
    Private strOrigPath As String
    Private strTempPath As String
    Private strExt As String
    Private bReadOnly As Boolean
    ''' <summary>
    ''' The BeginOpen handlers show the application window and apply window state 3 only while this
    ''' flag is False.
    ''' </summary>
    Private bFileOpen As Boolean
    Private thisdrawing As Object
    Private mACADPrinter As String
    ''' <summary>
    ''' Read by BeginQuit: when it is True the exit request passes through untouched, and when it is
    ''' False the exit is cancelled and the application is hidden.
    ''' </summary>
    Public bStartingExit As Boolean
    ''' <summary>
    ''' The constructor creates only the wrapper that matches Data.Defaults.AcadVersion and leaves
    ''' the other two as Nothing, so every method selects its wrapper by the same code and the code
    ''' must not change after construction.
    ''' </summary>
    Private WithEvents Acad2006 As rcAcad2006.clsACAD2006
    Private WithEvents Acad2007 As rcAcad2007.clsACAD2007
    Private WithEvents Acad2008 As rcAcad2008.clsACAD2008

    Public Property ACADPrinter() As String
        Get
            ACADPrinter = mACADPrinter
        End Get
        Set(ByVal strPrinter As String)
            mACADPrinter = strPrinter
        End Set
    End Property
    ''' <summary>
    ''' Stored into the Object field oDoc; with Option Strict Off the getter converts that value
    ''' back to String implicitly.
    ''' </summary>
    Public Property Doc() As String
        Get
            Doc = oDoc
        End Get
        Set(ByVal strDoc As String)
            oDoc = strDoc
        End Set
    End Property
    Public Property OrigPath() As String
        Get
            OrigPath = strOrigPath
        End Get
        Set(ByVal strPathOrig As String)
            strOrigPath = strPathOrig
        End Set
    End Property
    Public Property TempPath() As String
        Get
            TempPath = strTempPath
        End Get
        Set(ByVal strPathTemp As String)
            strTempPath = strPathTemp
        End Set
    End Property
    Public Property ACADReadOnly() As Boolean
        Get
            ACADReadOnly = bReadOnly
        End Get
        Set(ByVal bRdOnly As Boolean)
            bReadOnly = bRdOnly
        End Set
    End Property
    ''' <summary>
    ''' Initializes ObjectDBX on the configured wrapper and then opens FilePath in it; a version
    ''' code other than 4, 5 or 6 does nothing. Errors are handled here and never rethrown, so
    ''' callers cannot tell from this call whether the open succeeded and simply carry on with their
    ''' own queries.
    ''' </summary>
    Public Sub OpenDBXDoc(ByVal FilePath As String)
        Try
            Select Case Data.Defaults.AcadVersion
                Case 4
                    Call Acad2006.InitObjectDBX()
                    Call Acad2006.DBXDocOpen(FilePath)
                Case 5
                    Call Acad2007.InitObjectDBX()
                    Call Acad2007.DBXDocOpen(FilePath)
                Case 6
                    Call Acad2008.InitObjectDBX()
                    Call Acad2008.DBXDocOpen(FilePath)
            End Select
        Catch ex As Exception
            ' This particular COM error number is reported to the user as an unreadable drawing
            ' with an informational message, and processing continues; every other error goes to
            ' ErrorWrapper.
            If Err.Number = -2147467259 Then
                MessageBox.Show("In all likelyhood " & FilePath & " is corrupt (or created in an incompatible version of AutoCad).  Cannot load.  Moving on to the next Knowledge Drawing.", "Router-SELTEVIA Automation", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each event of the 2006 wrapper is forwarded to a private routine shared by all three
    ''' versions, so behaviour added to that routine applies to every version; the Try keeps an
    ''' exception from escaping into the wrapper's event raise.
    ''' </summary>
    Private Sub Acad2006_ARXLoaded(ByVal AppName As String) Handles Acad2006.ARXLoaded
        Try
            Call ARXLoaded(AppName)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub

    Private Sub Acad2006_ARXUnloaded(ByVal AppName As String) Handles Acad2006.ARXUnloaded
        Try
            Call ARXUnloaded(AppName)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub

    Private Sub Acad2006_BeginCommand(ByVal CommandName As String) Handles Acad2006.BeginCommand
        Try
            Call BeginCommand(CommandName)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub

    Private Sub Acad2006_BeginLisp(ByVal FirstLine As String) Handles Acad2006.BeginLisp
        Try
            Call BeginLisp(FirstLine)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the version code 4 along so BeginQuit works on this same wrapper; Cancel is ByRef, so
    ''' BeginQuit setting it True reaches the wrapper and vetoes the exit.
    ''' </summary>
    Private Sub Acad2006_BeginExit(ByRef Cancel As Boolean) Handles Acad2006.BeginExit
        Try
            Call BeginQuit(Cancel, 4)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' When the application begins opening a file and bFileOpen is False, the window is made
    ''' visible and set to state 3; FileName is not used.
    ''' </summary>
    Private Sub Acad2006_BeginOpen(ByRef FileName As String) Handles Acad2006.BeginOpen
        Try
            If Not bFileOpen Then
                Call Acad2006.Visible(True)
                Call Acad2006.WindowState(3)
            End If
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub

    Private Sub Acad2006_DocExit() Handles Acad2006.DocExit

    End Sub

    Private Sub Acad2006_EndCommand(ByVal CommandName As String) Handles Acad2006.EndCommand
        Try
            Call EndCommand(CommandName)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The 2007 handlers mirror the 2006 ones event for event and call the same shared routines.
    ''' </summary>
    Private Sub Acad2007_ARXLoaded(ByVal AppName As String) Handles Acad2007.ARXLoaded
        Try
            Call ARXLoaded(AppName)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub

    Private Sub Acad2007_ARXUnloaded(ByVal AppName As String) Handles Acad2007.ARXUnloaded
        Try
            Call ARXUnloaded(AppName)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub

    Private Sub Acad2007_BeginCommand(ByVal CommandName As String) Handles Acad2007.BeginCommand
        Try
            Call BeginCommand(CommandName)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub

    Private Sub Acad2007_BeginLisp(ByVal FirstLine As String) Handles Acad2007.BeginLisp
        Try
            Call BeginLisp(FirstLine)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Passes version code 5, so BeginQuit closes documents and hides the window on the 2007
    ''' wrapper.
    ''' </summary>
    Private Sub Acad2007_BeginExit(ByRef Cancel As Boolean) Handles Acad2007.BeginExit
        Try
            Call BeginQuit(Cancel, 5)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same visibility handling as the 2006 BeginOpen handler, applied to the 2007 wrapper.
    ''' </summary>
    Private Sub Acad2007_BeginOpen(ByRef FileName As String) Handles Acad2007.BeginOpen
        Try
            If Not bFileOpen Then
                Call Acad2007.Visible(True)
                Call Acad2007.WindowState(3)
            End If
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub
    Private Sub Acad2007_DocExit() Handles Acad2007.DocExit

    End Sub
    Private Sub Acad2007_EndCommand(ByVal CommandName As String) Handles Acad2007.EndCommand
        Try
            Call EndCommand(CommandName)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The 2008 handlers mirror the other two versions and forward to the same shared routines.
    ''' </summary>
    Private Sub Acad2008_ARXLoaded(ByVal AppName As String) Handles Acad2008.ARXLoaded
        Try
            Call ARXLoaded(AppName)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub
    Private Sub Acad2008_ARXUnloaded(ByVal AppName As String) Handles Acad2008.ARXUnloaded
        Try
            Call ARXUnloaded(AppName)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub
    Private Sub Acad2008_BeginCommand(ByVal CommandName As String) Handles Acad2008.BeginCommand
        Try
            Call BeginCommand(CommandName)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub
    Private Sub Acad2008_BeginLisp(ByVal FirstLine As String) Handles Acad2008.BeginLisp
        Try
            Call BeginLisp(FirstLine)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Passes version code 6 so the exit request is handled against the 2008 wrapper.
    ''' </summary>
    Private Sub Acad2008_BeginExit(ByRef Cancel As Boolean) Handles Acad2008.BeginExit
        Try
            Call BeginQuit(Cancel, 6)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same visibility handling as the other BeginOpen handlers, applied to the 2008 wrapper.
    ''' </summary>
    Private Sub Acad2008_BeginOpen(ByRef FileName As String) Handles Acad2008.BeginOpen
        Try
            If Not bFileOpen Then
                Call Acad2008.Visible(True)
                Call Acad2008.WindowState(3)
            End If
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub
    Private Sub Acad2008_DocExit() Handles Acad2008.DocExit

    End Sub
    Private Sub Acad2008_EndCommand(ByVal CommandName As String) Handles Acad2008.EndCommand
        Try
            Call EndCommand(CommandName)
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the "PrimaryKnows" table with the names of the drawing's blocks that start with
    ''' "KNOW_", with that prefix removed. Returns True on success; on any error it releases
    ''' ObjectDBX, reports through ErrorWrapper and returns the default False.
    ''' </summary>
    Public Function GetPrimKnow(ByVal psFileName1 As String) As Boolean
        Try
            ' The table is emptied before the open, so it is already empty if OpenDBXDoc or the
            ' block reads fail; it is cleared again below with errors ignored.
            Data.ds.Tables("PrimaryKnows").Clear()
            ' OpenDBXDoc handles its own errors, so this method goes on to query the wrapper even
            ' after a failed open; any exception from those queries lands in the Catch below.
            Call OpenDBXDoc(psFileName1)
            Dim dr As DataRow
            Dim lngBlockCount As Integer
            Dim lngBlock As Integer
            Select Case Data.Defaults.AcadVersion
                Case 4
                    Try
                        ' Busy-waits until the application reports it is idle before reading
                        ' blocks; an exception from IsQuiescent ends the wait silently and the
                        ' read goes ahead.
                        Do Until Acad2006.IsQuiescent()
                        Loop
                    Catch ex As Exception
                    End Try
                    lngBlockCount = Acad2006.DBXBlockCount()
                    Try
                        Data.ds.Tables("PrimaryKnows").Clear()
                    Catch ex As Exception
                    End Try
                    ' Walks indexes 0 to count minus 1; with a count of 0 the loop body never runs
                    ' and the table stays empty. Example: a count of 3 reads indexes 0, 1 and 2.
                    Do Until lngBlock = lngBlockCount
                        ' Left with 5 tests for the prefix and Mid from position 6 drops it, so a
                        ' block named "KNOW_PANEL" adds a row with Name "PANEL", while "PANEL" or
                        ' "KNOW" adds nothing.
                        If Left(Acad2006.DBXBlockName(lngBlock), 5) = "KNOW_" Then
                            dr = Data.ds.Tables("PrimaryKnows").NewRow
                            dr.Item("Name") = Mid(Acad2006.DBXBlockName(lngBlock), 6)
                            Data.ds.Tables("PrimaryKnows").Rows.Add((dr))
                        End If
                        lngBlock += 1
                    Loop
                    ' Releases the ObjectDBX document on the success path; the Catch does the same
                    ' through ReleaseDBX.
                    Acad2006.KillObjectDBX()
                Case 5
                    Try
                        Do Until Acad2007.IsQuiescent()
                        Loop
                    Catch ex As Exception
                    End Try
                    lngBlockCount = Acad2007.DBXBlockCount()
                    Try
                        Data.ds.Tables("PrimaryKnows").Clear()
                    Catch ex As Exception
                    End Try
                    Do Until lngBlock = lngBlockCount
                        If Left(Acad2007.DBXBlockName(lngBlock), 5) = "KNOW_" Then
                            dr = Data.ds.Tables("PrimaryKnows").NewRow
                            dr.Item("Name") = Mid(Acad2007.DBXBlockName(lngBlock), 6)
                            Data.ds.Tables("PrimaryKnows").Rows.Add((dr))
                        End If
                        lngBlock += 1
                    Loop
                    ' Same block scan and release as the version 4 branch, run against the 2007
                    ' wrapper.
                    Acad2007.KillObjectDBX()
                Case 6
                    Try
                        Do Until Acad2008.IsQuiescent()
                        Loop
                    Catch ex As Exception
                    End Try
                    lngBlockCount = Acad2008.DBXBlockCount()
                    Try
                        Data.ds.Tables("PrimaryKnows").Clear()
                    Catch ex As Exception
                    End Try
                    Do Until lngBlock = lngBlockCount
                        If Left(Acad2008.DBXBlockName(lngBlock), 5) = "KNOW_" Then
                            dr = Data.ds.Tables("PrimaryKnows").NewRow
                            dr.Item("Name") = Mid(Acad2008.DBXBlockName(lngBlock), 6)
                            Data.ds.Tables("PrimaryKnows").Rows.Add((dr))
                        End If
                        lngBlock += 1
                    Loop
                    ' Same block scan and release, run against the 2008 wrapper.
                    Acad2008.KillObjectDBX()
            End Select
            GetPrimKnow = True
        Catch ex As Exception
            ' The function result is never assigned on this path, so a failure returns False after
            ' the wrapper is released and the error reported.
            Dim lngErrNum As Integer = Err.Number
            Call ReleaseDBX()
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Same block scan as GetPrimKnow but writes into the "SecondaryKnows" table, and it does not
    ''' wait for the application to become idle before reading the block count.
    ''' </summary>
    Public Function GetSecKnow(ByVal psFileName1 As String) As Boolean
        Try
            Data.ds.Tables("SecondaryKnows").Clear()
            Call OpenDBXDoc(psFileName1)
            Dim dr As DataRow
            Dim lngBlockCount As Integer
            Dim lngBlock As Integer
            Select Case Data.Defaults.AcadVersion
                Case 4
                    ' The count is read straight after OpenDBXDoc, with no IsQuiescent wait as
                    ' GetPrimKnow has.
                    lngBlockCount = Acad2006.DBXBlockCount()
                    Try
                        Data.ds.Tables("SecondaryKnows").Clear()
                    Catch ex As Exception
                    End Try
                    ' Same prefix filter as GetPrimKnow: "KNOW_DOOR" becomes a row named "DOOR"; a
                    ' count of 0 adds nothing.
                    Do Until lngBlock = lngBlockCount
                        If Left(Acad2006.DBXBlockName(lngBlock), 5) = "KNOW_" Then
                            dr = Data.ds.Tables("SecondaryKnows").NewRow
                            dr.Item("Name") = Mid(Acad2006.DBXBlockName(lngBlock), 6)
                            Data.ds.Tables("SecondaryKnows").Rows.Add((dr))
                        End If
                        lngBlock += 1
                    Loop
                    Acad2006.KillObjectDBX()
                Case 5
                    lngBlockCount = Acad2007.DBXBlockCount()
                    Try
                        Data.ds.Tables("SecondaryKnows").Clear()
                    Catch ex As Exception
                    End Try
                    Do Until lngBlock = lngBlockCount
                        If Left(Acad2007.DBXBlockName(lngBlock), 5) = "KNOW_" Then
                            dr = Data.ds.Tables("SecondaryKnows").NewRow
                            dr.Item("Name") = Mid(Acad2007.DBXBlockName(lngBlock), 6)
                            Data.ds.Tables("SecondaryKnows").Rows.Add((dr))
                        End If
                        lngBlock += 1
                    Loop
                    Acad2007.KillObjectDBX()
                Case 6
                    lngBlockCount = Acad2008.DBXBlockCount()
                    Try
                        Data.ds.Tables("SecondaryKnows").Clear()
                    Catch ex As Exception
                    End Try
                    Do Until lngBlock = lngBlockCount
                        If Left(Acad2008.DBXBlockName(lngBlock), 5) = "KNOW_" Then
                            dr = Data.ds.Tables("SecondaryKnows").NewRow
                            dr.Item("Name") = Mid(Acad2008.DBXBlockName(lngBlock), 6)
                            Data.ds.Tables("SecondaryKnows").Rows.Add((dr))
                        End If
                        lngBlock += 1
                    Loop
                    Acad2008.KillObjectDBX()
            End Select
            ' True only when every step above completed; the Catch path leaves the result False.
            GetSecKnow = True
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ReleaseDBX()
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Asks the configured wrapper's GetPost for a name for the given drawing and appends ".$PP".
    ''' On an error, or a version code other than 4, 5 or 6, the result is Nothing.
    ''' </summary>
    Public Function GetPost(ByVal psFileName1 As String) As String
        Dim lngErrNum As Integer
        Try
            Dim lngPostLoc As Integer
            Dim lngPostCount As Integer
            Dim strNewPostName As String
            Call OpenDBXDoc(psFileName1)
            Select Case Data.Defaults.AcadVersion
                Case 4
                    ' Example: if the wrapper returns "ROUTER1", the result is "ROUTER1.$PP"; if
                    ' it returns an empty string, the result is just ".$PP".
                    strNewPostName = Acad2006.GetPost(psFileName1) & ".$PP"
                    ' KillObjectDBX runs only after GetPost returns; if GetPost throws, the Catch
                    ' releases through ReleaseDBX instead.
                    Acad2006.KillObjectDBX()
                Case 5
                    strNewPostName = Acad2007.GetPost(psFileName1) & ".$PP"
                    Acad2007.KillObjectDBX()
                Case 6
                    strNewPostName = Acad2008.GetPost(psFileName1) & ".$PP"
                    Acad2008.KillObjectDBX()
            End Select
            GetPost = strNewPostName
        Catch ex As Exception
            Dim lngErrNum1 As Integer = Err.Number
            Call ReleaseDBX()
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' The getter waits until the application is idle, hides its window and returns the wrapper's
    ''' Printer value; for a version code other than 4, 5 or 6 it returns Nothing. The wait has no
    ''' timeout and no Try, so an application that never becomes idle blocks the caller.
    ''' </summary>
    Public Property DefaultACADPrinter() As String
        Get
            Select Case Data.Defaults.AcadVersion
                Case 4
                    Do Until Acad2006.IsQuiescent()
                    Loop
                    ' Reading this property always hides the application window as a side effect.
                    Acad2006.Visible(False)
                    DefaultACADPrinter = Acad2006.Printer()
                Case 5
                    Do Until Acad2007.IsQuiescent()
                    Loop
                    Acad2007.Visible(False)
                    DefaultACADPrinter = Acad2007.Printer()
                Case 6
                    Do Until Acad2008.IsQuiescent()
                    Loop
                    Acad2008.Visible(False)
                    DefaultACADPrinter = Acad2008.Printer()
            End Select
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Private Sub ARXLoaded(ByVal AppName As String)
        Try

        Catch ex As Exception
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub
    Private Sub ARXUnloaded(ByVal AppName As String)
        Try

        Catch ex As Exception
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub
    Private Sub BeginCommand(ByVal CommandName As String)
        Try

        Catch ex As Exception
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub
    Private Sub BeginLisp(ByVal FirstLine As String)
        Try

        Catch ex As Exception
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Handles the application's BeginExit event for the wrapper named by version. When
    ''' bStartingExit is False it keeps the application running: it closes every document, applies
    ''' window state 2, hides the window and sets Cancel to True to veto the exit.
    ''' </summary>
    Private Sub BeginQuit(ByRef Cancel As Boolean, ByVal version As Integer)
        Try
            Select Case version
                Case 4
                    ' An exit begun by this program with bStartingExit set to True is left alone,
                    ' so Cancel stays as the event supplied it and the application may close.
                    If bStartingExit Then

                    Else
                        ' Multi-document mode is switched off before closing, and the loop closes
                        ' the highest index each pass. Example: with 3 documents it closes index
                        ' 2, then 1, then 0, and stops once DocCount is 0.
                        Call Acad2006.SingleDocMode(False)
                        Do Until Acad2006.DocCount() = 0
                            Call Acad2006.DocClose(Acad2006.DocCount() - 1)
                        Loop
                        Call Acad2006.WindowState(2)
                        Call Acad2006.Visible(False)
                        ' Setting the ByRef Cancel to True is what turns the exit into a hide; the
                        ' caller of the event sees the change.
                        Cancel = True
                        bStartingExit = False
                    End If
                Case 5
                    If bStartingExit Then

                    Else
                        Call Acad2007.SingleDocMode(False)
                        Do Until Acad2007.DocCount() = 0
                            Call Acad2007.DocClose(Acad2007.DocCount() - 1)
                        Loop
                        Call Acad2007.WindowState(2)
                        Call Acad2007.Visible(False)
                        Cancel = True
                        bStartingExit = False
                    End If
                Case 6
                    If bStartingExit Then

                    Else
                        Call Acad2008.SingleDocMode(False)
                        Do Until Acad2008.DocCount() = 0
                            Call Acad2008.DocClose(Acad2008.DocCount() - 1)
                        Loop
                        Call Acad2008.WindowState(2)
                        Call Acad2008.Visible(False)
                        Cancel = True
                        bStartingExit = False
                    End If
            End Select
        Catch ex As Exception
            Dim lngErrNum As Integer = Err.Number
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub
    Private Sub EndCommand(ByVal CommandName As String)
        Try

        Catch ex As Exception
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Reduces the application to a single document and restores the window state the constructor
    ''' saved, then closes that last document and clears the wrapper's stack. There is no Try around
    ''' the final steps, so errors there go to the caller, and True is returned only if they all
    ''' succeed.
    ''' </summary>
    Public Function KillACADInstance() As Boolean
        Select Case Data.Defaults.AcadVersion
            Case 4
                Call Acad2006.Visible(True)
                ' A document is added when none is open, so the close loop and the DocClose(0)
                ' below have a document to work on.
                If Acad2006.DocCount = 0 Then Acad2006.DocAdd()
                Try
                    Do Until Acad2006.IsQuiescent()
                    Loop
                    ' Closes the first document each pass until at most one is left. Example: 4
                    ' open documents means three DocClose(0) calls. An error here, or in the idle
                    ' wait, skips the remaining closes and moves on.
                    Do Until Acad2006.DocCount() <= 1
                        Acad2006.DocClose(0)
                    Loop
                Catch ex As Exception
                End Try
                Acad2006.SingleDocMode(True)
                Acad2006.Visible(True)
                Acad2006.WindowState(1)
                ' Reads back the window state the constructor saved under "Mac2Code",
                ' "AcadSettings", "WindowState"; if nothing was saved, GetSetting returns the
                ' default "".
                Acad2006.WindowState(GetSetting("Mac2Code", "AcadSettings", "WindowState", ""))
                ' Closes the single remaining document, so no document stays open once
                ' ClearACADStack runs.
                Acad2006.DocClose(0)
                Acad2006.ClearACADStack()
            Case 5
                Call Acad2007.Visible(True)
                If Acad2007.DocCount = 0 Then Acad2007.DocAdd()
                Try
                    Do Until Acad2007.IsQuiescent()
                    Loop
                    Do Until Acad2007.DocCount() <= 1
                        Acad2007.DocClose(0)
                    Loop
                Catch ex As Exception
                End Try
                Acad2007.SingleDocMode(True)
                Acad2007.Visible(True)
                Acad2007.WindowState(1)
                Acad2007.WindowState(GetSetting("Mac2Code", "AcadSettings", "WindowState", ""))
                Acad2007.DocClose(0)
                Acad2007.ClearACADStack()
            Case 6
                Call Acad2008.Visible(True)
                If Acad2008.DocCount = 0 Then Acad2008.DocAdd()
                Try
                    Do Until Acad2008.IsQuiescent()
                    Loop
                    Do Until Acad2008.DocCount() <= 1
                        Acad2008.DocClose(0)
                    Loop
                Catch ex As Exception
                End Try
                Acad2008.SingleDocMode(True)
                Acad2008.Visible(True)
                Acad2008.WindowState(1)
                Acad2008.WindowState(GetSetting("Mac2Code", "AcadSettings", "WindowState", ""))
                Acad2008.DocClose(0)
                Acad2008.ClearACADStack()
        End Select
        ' Reached only when no exception escaped from the Select above.
        KillACADInstance = True
    End Function
    ''' <summary>
    ''' Closes every document of the configured application, then applies window state 2 and hides
    ''' the window. Any error ends the sequence at that step and is ignored, so the window may be
    ''' left visible.
    ''' </summary>
    Public Sub CloseAllDocs()
        Select Case Data.Defaults.AcadVersion
            Case 4
                With Acad2006
                    Try
                        Call .SingleDocMode(False)
                        Do Until .DocCount() = 0
                            ' Each pass closes whichever document is currently active, until
                            ' DocCount reaches 0.
                            Call .ActiveDocClose()
                        Loop
                        Call .WindowState(2)
                        Call .Visible(False)
                    Catch ex As Exception
                    End Try
                End With
            Case 5
                With Acad2007
                    Try
                        Call .SingleDocMode(False)
                        Do Until .DocCount() = 0
                            Call .ActiveDocClose()
                        Loop
                        Call .WindowState(2)
                        Call .Visible(False)
                    Catch ex As Exception
                    End Try
                End With
            Case 6
                With Acad2008
                    Try
                        Call .SingleDocMode(False)
                        Do Until .DocCount() = 0
                            Call .ActiveDocClose()
                        Loop
                        Call .WindowState(2)
                        Call .Visible(False)
                    Catch ex As Exception
                    End Try
                End With
        End Select
    End Sub
    Public Sub HideACAD()
    End Sub
    Public Function ReadShapeDoneLayers(ByVal psFileName As String) As Integer
        Try
            Dim lngLayerCount As Integer
            Dim lngLayer As Integer
            Dim lngCount As Integer
            Call OpenDBXDoc(psFileName)
            Select Case Data.Defaults.AcadVersion
                Case 4
                    Do Until lngLayer = lngLayerCount
                        lngLayer += 1
                    Loop
                    Acad2006.KillObjectDBX()
                Case 5
                    Do Until lngLayer = lngLayerCount
                        lngLayer += 1
                    Loop
                    Acad2007.KillObjectDBX()
                Case 6
                    Do Until lngLayer = lngLayerCount
                        lngLayer += 1
                    Loop
                    Acad2008.KillObjectDBX()
            End Select
        Catch ex As Exception
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Passes the whole file collection to the wrapper's WashNestBlocks for the configured version.
    ''' Returns True when that call completes, and False after ErrorWrapper reports an error.
    ''' </summary>
    Public Function WashBlocks(ByVal psFileList As Collection) As Boolean
        Try
            Select Case Data.Defaults.AcadVersion
                Case 4
                    Acad2006.WashNestBlocks(psFileList)
                Case 5
                    Acad2007.WashNestBlocks(psFileList)
                Case 6
                    Acad2008.WashNestBlocks(psFileList)
            End Select
            WashBlocks = True
        Catch ex As Exception
            Call ErrorWrapper(ex.Message, ex.StackTrace.ToString, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Creates the wrapper for the configured version and starts the application, then leaves it
    ''' hidden with one document open. Its side effects are saving the window state in the registry
    ''' for KillACADInstance and writing the application's printer into Data.dvSystemDefaults. For a
    ''' version code other than 4, 5 or 6 no wrapper is created.
    ''' </summary>
    Public Sub New()
        Utilities = New rcMiscFunctions.clsUtility
        ' bReadOnly starts False; only the ACADReadOnly property changes it in this class.
        bReadOnly = False
        Select Case Data.Defaults.AcadVersion
            Case 4
                Acad2006 = New rcAcad2006.clsACAD2006
                ' ClearACADStack runs before InitACAD, so the wrapper starts from a cleared state.
                Call Acad2006.ClearACADStack()
                Call Acad2006.InitACAD()
                With Acad2006
                    ' Repeated IsQuiescent busy-waits put an idle check between application calls;
                    ' none has a timeout or a Try, so an exception here escapes the constructor.
                    Do Until .IsQuiescent()
                    Loop
                    Do Until .IsQuiescent()
                    Loop
                    Do Until .IsQuiescent()
                    Loop
                    ' Saves the window state the application starts with, so KillACADInstance can
                    ' restore it later.
                    Call SaveSetting("Mac2Code", "AcadSettings", "WindowState", .WindowState())
                    Do Until .IsQuiescent()
                    Loop
                    Do Until .IsQuiescent()
                    Loop
                    Do Until .IsQuiescent()
                    Loop
                    Call .SingleDocMode(False)
                    Do Until .IsQuiescent()
                    Loop
                    ' Opens StartUp.dwg from the folder in Data.Defaults.zalnenixPath; the path is
                    ' built by plain concatenation with a backslash.
                    Call .DocOpen(Data.Defaults.zalnenixPath & "\StartUp.dwg")
                    Do Until .IsQuiescent()
                    Loop
                    ' The printer is written into the first row of dvSystemDefaults, so that view
                    ' must contain at least one row.
                    Data.dvSystemDefaults(0).Item("DefaultPrinter") = .Printer()
                    Do Until .IsQuiescent()
                    Loop
                    ' Either branch ends with one document open. Example: with 2 open, closing
                    ' index 1 leaves 1; with 1 open, DocAdd makes 2 and closing index 0 leaves 1,
                    ' which is the newly added document.
                    If .DocCount > 1 Then
                        Do Until .IsQuiescent()
                        Loop
                        Call .DocClose(1)
                    Else
                        Do Until .IsQuiescent()
                        Loop
                        Call .DocAdd()
                        Do Until .IsQuiescent()
                        Loop
                        Call .DocClose(0)
                    End If
                    Do Until .IsQuiescent()
                    Loop
                    ' Window state 2 and a hidden window is how BeginQuit and CloseAllDocs leave
                    ' the application too.
                    Call .WindowState(2)
                    Do Until .IsQuiescent()
                    Loop
                    Call .Visible(False)
                End With
            Case 5
                ' Same start-up sequence as the version 4 branch, run against the 2007 wrapper.
                Acad2007 = New rcAcad2007.clsACAD2007
                Call Acad2007.ClearACADStack()
                Call Acad2007.InitACAD()
                With Acad2007
                    Do Until .IsQuiescent()
                    Loop
                    Do Until .IsQuiescent()
                    Loop
                    Do Until .IsQuiescent()
                    Loop
                    ' Saves the starting window state, which KillACADInstance restores.
                    Call SaveSetting("Mac2Code", "AcadSettings", "WindowState", .WindowState())

                    Do Until .IsQuiescent()
                    Loop
                    Do Until .IsQuiescent()
                    Loop
                    Do Until .IsQuiescent()
                    Loop
                    Call .SingleDocMode(False)
                    Do Until .IsQuiescent()
                    Loop
                    Call .DocOpen(Data.Defaults.zalnenixPath & "\StartUp.dwg")
                    Do Until .IsQuiescent()
                    Loop
                    Data.dvSystemDefaults(0).Item("DefaultPrinter") = .Printer()
                    Do Until .IsQuiescent()
                    Loop
                    ' Leaves one document open, just as the version 4 branch does.
                    If .DocCount > 1 Then
                        Do Until .IsQuiescent()
                        Loop
                        Call .DocClose(1)
                    Else
                        Do Until .IsQuiescent()
                        Loop
                        Call .DocAdd()
                        Do Until .IsQuiescent()
                        Loop
                        Call .DocClose(0)
                    End If
                    Do Until .IsQuiescent()
                    Loop
                    Call .WindowState(2)
                    Do Until .IsQuiescent()
                    Loop
                    Call .Visible(False)
                End With
            Case 6
                ' Same start-up sequence run against the 2008 wrapper.
                Acad2008 = New rcAcad2008.clsACAD2008
                Call Acad2008.ClearACADStack()
                Call Acad2008.InitACAD()
                With Acad2008
                    Do Until .IsQuiescent()
                    Loop
                    Do Until .IsQuiescent()
                    Loop
                    Do Until .IsQuiescent()
                    Loop
                    Call SaveSetting("Mac2Code", "AcadSettings", "WindowState", .WindowState())

                    Do Until .IsQuiescent()
                    Loop
                    Do Until .IsQuiescent()
                    Loop
                    Do Until .IsQuiescent()
                    Loop
                    Call .SingleDocMode(False)
                    Do Until .IsQuiescent()
                    Loop
                    Call .DocOpen(Data.Defaults.zalnenixPath & "\StartUp.dwg")
                    Do Until .IsQuiescent()
                    Loop
                    ' Records the 2008 application's printer in the same row and column used for
                    ' the other versions.
                    Data.dvSystemDefaults(0).Item("DefaultPrinter") = .Printer()
                    Do Until .IsQuiescent()
                    Loop
                    If .DocCount > 1 Then
                        Do Until .IsQuiescent()
                        Loop
                        Call .DocClose(1)
                    Else
                        Do Until .IsQuiescent()
                        Loop
                        Call .DocAdd()
                        Do Until .IsQuiescent()
                        Loop
                        Call .DocClose(0)
                    End If
                    Do Until .IsQuiescent()
                    Loop
                    Call .WindowState(2)
                    Do Until .IsQuiescent()
                    Loop
                    Call .Visible(False)
                End With
        End Select
    End Sub
    ''' <summary>
    ''' Opens the drawing, copies its layer names in index order, then releases the ObjectDBX
    ''' document; a wrapper error releases it too and reaches the caller. Returns Nothing for a
    ''' version code other than 4, 5 or 6.
    ''' </summary>
    Public Function GetPartLayers(ByVal pstrDrawing As String) As String()
        Try
            OpenDBXDoc(pstrDrawing)
            Dim lngNum As Integer
            Select Case Data.Defaults.AcadVersion
                Case 4
                    ' The upper bound is DBXLayerCount itself while the loop stops one below it,
                    ' so the array has count plus 1 slots and the last one stays Nothing. Example:
                    ' 3 layers give indexes 0 to 3, with names in 0, 1 and 2 and Nothing in 3.
                    Dim strLayerList(0 To Acad2006.DBXLayerCount) As String
                    ' With 0 layers the loop does not run and the result is a one-slot array
                    ' holding Nothing.
                    For lngNum = 0 To Acad2006.DBXLayerCount - 1
                        strLayerList(lngNum) = Acad2006.DBXLayerName(lngNum)
                    Next
                    Acad2006.KillObjectDBX()
                    GetPartLayers = strLayerList
                Case 5
                    Dim strLayerList(0 To Acad2007.DBXLayerCount) As String
                    For lngNum = 0 To Acad2007.DBXLayerCount - 1
                        strLayerList(lngNum) = Acad2007.DBXLayerName(lngNum)
                    Next
                    Acad2007.KillObjectDBX()
                    GetPartLayers = strLayerList
                Case 6
                    Dim strLayerList(0 To Acad2008.DBXLayerCount) As String
                    For lngNum = 0 To Acad2008.DBXLayerCount - 1
                        strLayerList(lngNum) = Acad2008.DBXLayerName(lngNum)
                    Next
                    Acad2008.KillObjectDBX()
                    GetPartLayers = strLayerList
            End Select
        Catch ex As Exception
            Call ReleaseDBX()
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Releases the ObjectDBX document of the configured version's wrapper after an error.
    ''' Errors while releasing are ignored.
    ''' </summary>
    Private Sub ReleaseDBX()
        ' Called from the Catch blocks of GetPrimKnow, GetSecKnow, GetPost and GetPartLayers, so a
        ' failure ends with the same KillObjectDBX call that the success path makes.
        Try
            Select Case Data.Defaults.AcadVersion
                Case 4
                    Acad2006.KillObjectDBX()
                Case 5
                    Acad2007.KillObjectDBX()
                Case 6
                    Acad2008.KillObjectDBX()
            End Select
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Passes the file name to the configured wrapper's ReadShapeDoneNoRotationLayer; a version
    ''' code other than 4, 5 or 6 does nothing. There is no Try here, so wrapper errors go to the
    ''' caller.
    ''' </summary>
    Public Function ReadShapeDoneNoRotationLayer(ByVal sShapeDoneFile As String) As Boolean
        Select Case Data.Defaults.AcadVersion
            Case 4
                Call Acad2006.ReadShapeDoneNoRotationLayer(sShapeDoneFile)
            Case 5
                Call Acad2007.ReadShapeDoneNoRotationLayer(sShapeDoneFile)
            Case 6
                Call Acad2008.ReadShapeDoneNoRotationLayer(sShapeDoneFile)
        End Select
    End Function
End Class
