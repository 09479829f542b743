' Drives the AutoCAD release named by acType over COM automation, and reads or rewrites drawing
' files through an ObjectDBX document without opening them in the editor. InitACAD starts the
' application and records its window size in objDim; KillAcad and RestoreAcadDimensions later
' write that size back. InitObjectDBX uses the running ACADApp to create the shared oDBXDoc, the
' drawing-reading methods open files into it, and KillObjectDBX releases it. Application events
' are re-raised as this class's own events, and the class handles some of them itself to maximize
' the window when a drawing opens and shrink it when the last document closes. The constructor
' registers the object as the thread's COM message filter, so calls that a busy AutoCAD rejects
' are retried instead of failing at once.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports rcMiscFunctions.clsUtility

Public Class clsACAD2011
    Implements IDisposable
    Implements IMessageFilter
    ''' <summary>
    ''' The version suffix selects which installed release CreateObject starts. Keep its major
    ''' number in step with the ObjectDBX ProgID in InitObjectDBX.
    ''' </summary>
    Private acType As String = "AutoCAD.Application.18.1"
    '2016 = 20.1
    '2018 = 22.0
    Public Structure AcadDimension
        ''' <summary>
        ''' Window height and width as read from the AutoCAD application object; both stay zero
        ''' until InitACAD fills objDim.
        ''' </summary>
        Dim nHeight As Long
        Dim nWidth As Long
    End Structure
    ''' <summary>
    ''' Used only by WashNestBlocks, to trim block names and to produce replacement names.
    ''' </summary>
    Private Utilities As New rcMiscFunctions.clsUtility
    ''' <summary>
    ''' WithEvents wires the handlers in the Events region, which forward each application event
    ''' under this class's own event names.
    ''' </summary>
    Private WithEvents ACADApp As AcadApplication
    ''' <summary>
    ''' One ObjectDBX document shared by every DBX method. At most one file is open in it at a time,
    ''' and opening another file through these methods reuses the same object.
    ''' </summary>
    Private oDBXDoc As AxDbDocument
    ''' <summary>
    ''' Only its BeginClose event is handled, to detect that the last open drawing is closing.
    ''' </summary>
    Private WithEvents AcadDoc As AcadDocument 'This is one of the active documents
    ''' <summary>
    ''' Window size captured at start-up. KillAcad writes it back only when both parts are positive,
    ''' so a zero value from a failed InitACAD is never applied.
    ''' </summary>
    Private objDim As AcadDimension
    Private blnHide As Boolean
    Private Const MODULE_NAME As String = "clsAcad2011"
    Private Const DLL_NAME As String = "rcAC2011.dll"
    ''' <summary>
    ''' Win32 entry point that installs an IMessageFilter for the calling thread's COM apartment;
    ''' New calls it with this object.
    ''' </summary>
    <DllImport("ole32.dll")>
    Public Shared Function CoRegisterMessageFilter(ByVal lpMessageFilter As IMessageFilter, ByRef lplpMessageFilter As IMessageFilter) As Integer
    End Function
    Public Sub InitObjectDBX()

        '20160805 Crushes N-Gen
        Try
            ' ACADApp must already be running (InitACAD) for this to work. A previous document is
            ' released first; on failure the error is only shown and oDBXDoc is left Nothing.
            If oDBXDoc IsNot Nothing Then KillObjectDBX()
            ' The ObjectDBX ProgID major number must match the running AutoCAD release, or
            ' GetInterfaceObject fails and the Catch below reports it.
            oDBXDoc = ACADApp.GetInterfaceObject("ObjectDBX.AxDbDocument.18")
            '2016 = 20.1
            '2018 = 22.0
        Catch ex As Exception
            ' Callers get no exception here, so code that uses oDBXDoc next will meet Nothing
            ' after a failure.
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Imports a file into the drawing that AutoCAD currently shows, at objPoint and scaled by
    ''' psScale, by going through the IAcadApplication interface of the same application object.
    ''' </summary>
    Public Sub ActiveDocImp(ByVal psFileName As String, objPoint As Object, psScale As Double)

        Dim parentACADApp As IAcadApplication = ACADApp
        Dim objAcadDoc As IAcadDocument
        objAcadDoc = parentACADApp.ActiveDocument
        objAcadDoc.Import(psFileName, objPoint, psScale)

    End Sub
    ''' <summary>
    ''' Releases the COM reference to the ObjectDBX document and clears the field, so the next
    ''' InitObjectDBX starts from Nothing.
    ''' </summary>
    Public Sub KillObjectDBX()
        ' IsComObject is False for Nothing, so calling this twice, or before InitObjectDBX, does
        ' no harm.
        If Marshal.IsComObject(oDBXDoc) Then Marshal.ReleaseComObject(oDBXDoc)
        oDBXDoc = Nothing
    End Sub
#Region " Events "

    Private Sub ACADApp_AppActivate() Handles ACADApp.AppActivate
        RaiseEvent AppActivate_Renamed()
    End Sub

    Private Sub ACADApp_AppDeactivate() Handles ACADApp.AppDeactivate
        RaiseEvent AppDeactivate()
    End Sub

    Private Sub ACADApp_ARXLoaded(ByVal AppName As String) Handles ACADApp.ARXLoaded
        RaiseEvent ARXLoaded(AppName)
    End Sub

    Private Sub ACADApp_ARXUnloaded(ByVal AppName As String) Handles ACADApp.ARXUnloaded
        RaiseEvent ARXUnloaded(AppName)
    End Sub

    Private Sub ACADApp_BeginCommand(ByVal CommandName As String) Handles ACADApp.BeginCommand
        RaiseEvent BeginCommand(CommandName)
    End Sub

    ''' <summary>
    ''' Cancel is passed ByRef through the class event, so a subscriber that sets it changes the
    ''' value this handler holds.
    ''' </summary>
    Private Sub ACADApp_BeginFileDrop(ByVal FileName As String, ByRef Cancel As Boolean) Handles ACADApp.BeginFileDrop
        RaiseEvent BeginFileDrop(FileName, Cancel)
    End Sub

    Private Sub ACADApp_BeginLisp(ByVal FirstLine As String) Handles ACADApp.BeginLisp
        RaiseEvent BeginLisp(FirstLine)
    End Sub

    Private Sub ACADApp_BeginModal() Handles ACADApp.BeginModal
        RaiseEvent BeginModal()
    End Sub

    ''' <summary>
    ''' FileName is ByRef on both the handler and the class event, so a subscriber's change to it
    ''' carries back into this handler's parameter.
    ''' </summary>
    Private Sub ACADApp_BeginOpen(ByRef FileName As String) Handles ACADApp.BeginOpen
        RaiseEvent BeginOpen(FileName)
    End Sub
    ''' <summary>
    ''' The handler takes DrawingName ByVal, so a subscriber's change to the ByRef event argument
    ''' goes no further than this handler.
    ''' </summary>
    Private Sub ACADApp_BeginPlot(ByVal DrawingName As String) Handles ACADApp.BeginPlot
        RaiseEvent BeginPlot(DrawingName)
    End Sub
    ''' <summary>
    ''' The application's BeginQuit is published under the name BeginExit, with Cancel kept ByRef.
    ''' </summary>
    Private Sub ACADApp_BeginQuit(ByRef Cancel As Boolean) Handles ACADApp.BeginQuit
        RaiseEvent BeginExit(Cancel)
    End Sub
    Private Sub ACADApp_BeginSave(ByVal FileName As String) Handles ACADApp.BeginSave
        RaiseEvent BeginSave(FileName)
    End Sub
    Private Sub ACADApp_EndCommand(ByVal CommandName As String) Handles ACADApp.EndCommand
        RaiseEvent EndCommand(CommandName)
    End Sub

    Private Sub ACADApp_EndLisp() Handles ACADApp.EndLisp
        RaiseEvent EndLisp()
    End Sub

    Private Sub ACADApp_EndModal() Handles ACADApp.EndModal
        RaiseEvent EndModal()
    End Sub
    Private Sub ACADApp_EndOpen(ByVal FileName As String) Handles ACADApp.EndOpen
        RaiseEvent EndOpen(FileName)
    End Sub

    Private Sub ACADApp_EndPlot(ByVal DrawingName As String) Handles ACADApp.EndPlot
        RaiseEvent EndPlot(DrawingName)
    End Sub
    Private Sub ACADApp_EndSave(ByVal FileName As String) Handles ACADApp.EndSave
        RaiseEvent EndSave(FileName)
    End Sub

    Private Sub ACADApp_LispCancelled() Handles ACADApp.LispCancelled
        RaiseEvent LispCancelled()
    End Sub
    Private Sub ACADApp_NewDrawing() Handles ACADApp.NewDrawing
        RaiseEvent NewDrawing()
    End Sub
    Private Sub ACADApp_SysVarChanged(ByVal SysvarName As String, ByVal newVal As Object) Handles ACADApp.SysVarChanged
        RaiseEvent SysVarChanged(SysvarName, newVal)
    End Sub
    ''' <summary>
    ''' Raised by this class itself from AcadDoc_BeginClose, not by AutoCAD.
    ''' </summary>
    Public Event DocExit()
    Public Event AppActivate_Renamed()
    Public Event AppDeactivate()
    Public Event ARXLoaded(ByVal AppName As String)
    Public Event ARXUnloaded(ByVal AppName As String)
    Public Event BeginCommand(ByVal CommandName As String)
    Public Event BeginFileDrop(ByVal FileName As String, ByRef Cancel As Boolean)
    Public Event BeginLisp(ByVal FirstLine As String)
    Public Event BeginModal()
    Public Event BeginOpen(ByRef FileName As String)
    Public Event BeginPlot(ByRef DrawingName As String)
    Public Event BeginExit(ByRef Cancel As Boolean)
    Public Event BeginSave(ByVal FileName As String)
    Public Event EndCommand(ByVal CommandName As String)
    Public Event EndLisp()
    Public Event EndModal()
    Public Event EndOpen(ByVal FileName As String)
    Public Event EndPlot(ByVal DrawingName As String)
    Public Event EndSave(ByVal FileName As String)
    Public Event LispCancelled()
    Public Event NewDrawing()
    Public Event SysVarChanged(ByVal SysvarName As String, ByVal newVal As Object)
    ''' <summary>
    ''' Private and raised only from the rcWindowChanged handler, which converts the integer state
    ''' into AcWindowState.
    ''' </summary>
    Private Event WindowChanged(ByVal WindowState As AcWindowState)
    Public Event rcWindowChanged(ByVal intWindowState As Integer)
    Public Event WindowMovedOrResized(ByVal HWNDFrame As Integer, ByVal bMoved As Boolean)


    ''' <summary>
    ''' Handlers with Handles Me react to this class's own events, so they run alongside any outside
    ''' subscriber.
    ''' </summary>
    Private Sub clsACAD2011_BeginExit(ByRef Cancel As Boolean) Handles Me.BeginExit


    End Sub

    ''' <summary>
    ''' Every BeginOpen from AutoCAD therefore maximizes the application window before the drawing
    ''' loads.
    ''' </summary>
    Private Sub clsACAD2011_BeginOpen(ByRef FileName As String) Handles Me.BeginOpen
        MaximizeWindow()
    End Sub

    ''' <summary>
    ''' Closing the last document shrinks the window to the fixed size set by MinimizeWindow.
    ''' </summary>
    Private Sub clsACAD2011_DocExit() Handles Me.DocExit
        MinimizeWindow()
    End Sub

    Private Sub ACADApp_rcWindowChanged(intWindowState As Integer) Handles Me.rcWindowChanged
        RaiseEvent WindowChanged(intWindowState)
    End Sub
    Private Sub ACADApp_WindowMovedOrResized(ByVal HWNDFrame As Integer, ByVal bMoved As Boolean) Handles ACADApp.WindowMovedOrResized
        RaiseEvent WindowMovedOrResized(HWNDFrame, bMoved)
    End Sub
    Private Sub AcadDoc_BeginClose() Handles AcadDoc.BeginClose
        ' Count still includes the closing document at BeginClose, so 1 means this is the last
        ' drawing.
        If ACADApp.Documents.Count = 1 Then
            RaiseEvent DocExit()
        End If
    End Sub
#End Region


    Public Function ClearACADStack() As Boolean
        ' Each pass works on one running instance. The loop ends when GetObject finds no
        ' instance left or a step fails. Returns True when no instance is left running.
        Do While KillAcad()
            'NOP
        Loop
        ' If GetObject still finds an instance, the reference is released at once and the function
        ' falls through with its default result, False.
        Try
            Marshal.ReleaseComObject(GetObject(, "AutoCAD.Application"))
        Catch
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Attaches to one running instance, closes its documents without saving and quits it; with
    ''' exactly one document it only closes that one, and the next call quits. Returns False when
    ''' no instance is running or a step fails.
    ''' </summary>
    Private Function KillAcad() As Boolean
        Dim oAC As AcadApplication
        ' Starts as True; any error trapped by On Error Resume Next along the way turns it to
        ' False at the end.
        KillAcad = True
        On Error Resume Next
        oAC = GetObject(, "AutoCAD.Application")
        If Err().Number <> 0 Then
            Err.Clear()
            KillAcad = False
            Exit Function
        Else
            ' With 0 documents it quits. With 1 it closes that drawing and leaves the application
            ' running. With more it closes down to one, closes that one and quits. Example: with 3
            ' drawings the loop closes two, the last one is closed in single-document mode, the
            ' size is restored and Quit is called.
            Select Case oAC.Documents.Count
                Case Is = 0
                    ' The start-up size is written back before quitting, so AutoCAD keeps that
                    ' size for its next start.
                    If objDim.nHeight > 0 And objDim.nWidth > 0 Then
                        oAC.Height = objDim.nHeight
                        oAC.Width = objDim.nWidth
                    End If
                    oAC.Quit()
                    Marshal.FinalReleaseComObject(oAC)
                    Exit Select

                Case Is = 1
                    ' Single-document mode is switched on before the last drawing closes, so
                    ' AutoCAD is left in that mode.
                    oAC.Preferences.System.SingleDocumentMode = True
                    oAC.Documents.Item(0).Close(False)
                    Exit Select
                Case Else
                    Do Until (oAC.Documents.Count = 1)
                        oAC.Documents.Item(0).Close(False)
                        ' Stops the loop when a close fails; otherwise the count would never reach
                        ' 1 and the loop would not end.
                        If Err.Number <> 0 Then Exit Do
                    Loop
                    oAC.Preferences.System.SingleDocumentMode = True
                    oAC.Documents.Item(0).Close(False)
                    If objDim.nHeight > 0 And objDim.nWidth > 0 Then
                        oAC.Height = objDim.nHeight
                        oAC.Width = objDim.nWidth
                    End If
                    oAC.Quit()
                    Marshal.FinalReleaseComObject(oAC)
            End Select

        End If
        ' Err still holds any error that was resumed past, so a failed close or quit reports False
        ' and stops the ClearACADStack loop.
        If Err.Number <> 0 Then KillAcad = False
        oAC = Nothing
    End Function

    Public Sub InitACAD()
        Try
            ' CreateObject throws when the ProgID is not registered; the message is shown, and
            ' ACADApp stays Nothing.
            ACADApp = CreateObject(acType)
            ' The size read here is the one that KillAcad and RestoreAcadDimensions later write
            ' back.
            objDim.nHeight = ACADApp.Height
            objDim.nWidth = ACADApp.Width
        Catch ex As Exception
            MsgBox("Autocad failed instantiation in module clsACAD2011.initacad: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Needs an oDBXDoc from InitObjectDBX and leaves the file open in it. It returns the first
    ''' non-empty text on layer MATERIAL (layer name compared case-insensitively) found across all
    ''' layouts, or Nothing when there is none.
    ''' </summary>
    Public Function GetMaterial(ByVal psFileName As String) As String
        Dim ACADEnt As AcadEntity
        Dim ACADTXT As AcadText
        Dim ACADBlk As AcadBlock
        oDBXDoc.Open(psFileName)

        ' Each layout's Block holds that layout's entities, so model and paper space are both
        ' searched.
        For Each oLayout As AcadLayout In oDBXDoc.Layouts

            ACADBlk = oLayout.Block
            For Each ACADEnt In ACADBlk
                If UCase(ACADEnt.ObjectName) = "ACDBTEXT" Then
                    ACADTXT = ACADEnt
                    If UCase(ACADTXT.Layer) = "MATERIAL" And _
                        Len(ACADTXT.TextString) > 0 Then
                        GetMaterial = ACADTXT.TextString
                        Exit Function
                    End If
                End If
            Next ACADEnt
        Next oLayout
    End Function
    ''' <summary>
    ''' Searches the drawing already open in oDBXDoc for a block definition named KNOW_SCRAP,
    ''' ignoring case; with no match the result stays False.
    ''' </summary>
    Public Function DoesScrapKnowledgeExist(ByVal psFilename As Object) As Boolean
        For itindex As Integer = 0 To oDBXDoc.Blocks.Count - 1
            If oDBXDoc.Blocks.Item(itindex).Name.ToUpper = "KNOW_SCRAP" Then
                DoesScrapKnowledgeExist = True
                Exit For
            End If
        Next itindex
    End Function
    ''' <summary>
    ''' Looks only inside the block definition named NCPCFG, for the first non-empty text on layer
    ''' 0, and returns it trimmed; it returns an empty string when none is found. It needs oDBXDoc
    ''' from InitObjectDBX and leaves the file open.
    ''' </summary>
    Public Function GetPost(ByVal psFileName As String) As String
        Dim ACADTXT As AcadText
        oDBXDoc.Open(psFileName)
        For itindex As Integer = 0 To oDBXDoc.Blocks.Count - 1
            If oDBXDoc.Blocks.Item(itindex).Name.ToUpper = "NCPCFG" Then
                For itIndex2 As Integer = 0 To oDBXDoc.Blocks.Item(itindex).Count - 1
                    If oDBXDoc.Blocks.Item(itindex).Item(itIndex2).ObjectName.ToUpper = "ACDBTEXT" Then
                        ACADTXT = oDBXDoc.Blocks.Item(itindex).Item(itIndex2)
                        If UCase(ACADTXT.Layer) = "0" And _
                        Len(ACADTXT.TextString) > 0 Then
                            GetPost = Trim(ACADTXT.TextString)
                            Exit Function
                        End If
                    End If
                Next itIndex2
            End If
        Next itindex
        GetPost = ""
    End Function
    ''' <summary>
    ''' Creates its own ObjectDBX document, so it can be called without InitObjectDBX. It returns
    ''' the first non-empty text on layer NC_PARTNAME, or Nothing, and releases the document on
    ''' every exit path.
    ''' </summary>
    Public Function ReadShapeDonePartNameLayer(ByVal psFileName As String) As String
        Dim ACADEnt As AcadEntity
        Dim ACADTXT As AcadText
        Dim ACADBlk As AcadBlock

        InitObjectDBX()
        Try
            oDBXDoc.Open(psFileName)
        Catch
            ' Releases the half-made document before rethrowing, so a bad path leaves no live COM
            ' reference behind.
            KillObjectDBX()
            Throw
        End Try
        For Each oLayout As AcadLayout In oDBXDoc.Layouts
            ACADBlk = oLayout.Block
            For Each ACADEnt In ACADBlk
                If UCase(ACADEnt.ObjectName) = "ACDBTEXT" Then
                    ACADTXT = ACADEnt
                    If UCase(ACADTXT.Layer) = "NC_PARTNAME" And _
                        Len(ACADTXT.TextString) > 0 Then
                        ReadShapeDonePartNameLayer = ACADTXT.TextString
                        KillObjectDBX()
                        Exit Function
                    End If
                End If
            Next ACADEnt
        Next oLayout
        KillObjectDBX()
    End Function
    ''' <summary>
    ''' True only when a text on layer NC_NOROTATE (compared case-insensitively) reads exactly
    ''' NC_NOROTATE, with case kept. Example: text NC_NOROTATE gives True, while text nc_norotate on
    ''' that layer gives False.
    ''' </summary>
    Public Function ReadShapeDoneNoRotationLayer(ByVal psFileName As String) As Boolean
        Dim ACADEnt As AcadEntity
        Dim ACADTXT As AcadText
        Dim ACADBlk As AcadBlock
        Dim ACADLay As AcadLayout
        InitObjectDBX()
        Dim strLayerName As String
        oDBXDoc.Open(psFileName)

        ' The scan continues after a match; that does not change the result, since it is only ever
        ' set to True.
        For Each ACADLay In oDBXDoc.Layouts

            ACADBlk = ACADLay.Block
            For Each ACADEnt In ACADBlk
                If UCase(ACADEnt.ObjectName) = "ACDBTEXT" Then
                    ACADTXT = ACADEnt
                    If UCase(ACADTXT.Layer) = "NC_NOROTATE" And _
                        Len(ACADTXT.TextString) > 0 Then
                        strLayerName = ACADTXT.TextString
                        If strLayerName = "NC_NOROTATE" Then
                            ReadShapeDoneNoRotationLayer = True
                        End If
                    End If
                End If
            Next ACADEnt
        Next ACADLay
        KillObjectDBX()
    End Function

    ''' <summary>
    ''' For each path that exists, renames every block definition except NCPP_KNW_NIL, *MODEL_SPACE
    ''' and *PAPER_SPACE to the value Utilities.ReturnGUID returns, then saves the drawing over the
    ''' same file. Missing paths are skipped without notice.
    ''' </summary>
    Public Function WashNestBlocks(ByVal psFileNames As Collection) As Boolean
        Dim ACADBlk As AcadBlock

        InitObjectDBX()
        For Each strFileName In psFileNames
            If My.Computer.FileSystem.FileExists(strFileName) Then
                oDBXDoc.Open(strFileName)
                For Each acadBlk In oDBXDoc.Blocks
                    'Extra stuff turned off 20060707
                    Select Case Utilities.AllTrim(acadBlk.Name, True)
                        Case Is = "NCPP_KNW_NIL"
                        Case Is = "*MODEL_SPACE"
                        Case Is = "*PAPER_SPACE"
                        Case Else
                            ' A block that refuses the new name is left as it was, and the loop
                            ' moves on to the next block.
                            On Error Resume Next
                            acadBlk.Name = Utilities.ReturnGUID

                            On Error GoTo 0
                    End Select
                Next acadBlk
                ' Written back to the path it was read from, so the original file is replaced.
                oDBXDoc.SaveAs(strFileName)
            End If
        Next strFileName
        KillObjectDBX()
        'Kill DBX
    End Function
    ''' <summary>
    ''' This and the following small members pass straight through to the running application and
    ''' need InitACAD to have succeeded first.
    ''' </summary>
    Public Sub Visible(ByVal val As Boolean)

        ACADApp.Visible = val

    End Sub
    Public Sub WindowState(ByVal val As Integer)

        ACADApp.WindowState = val

    End Sub
    Public Function WindowState() As Integer

        WindowState = ACADApp.WindowState

    End Function
    Public Sub SingleDocMode(ByVal val As Boolean)

        ACADApp.Preferences.System.SingleDocumentMode = val

    End Sub
    Public Function DocCount() As Integer

        DocCount = ACADApp.Documents.Count

    End Function
    ''' <summary>
    ''' Index is zero-based into the Documents collection, and the drawing is closed without saving.
    ''' </summary>
    Public Sub DocClose(ByVal val As Integer)

        ACADApp.Documents.Item(val).Close(False)

    End Sub
    Public Sub DocAdd()

        ACADApp.Documents.Add()

    End Sub
    ''' <summary>
    ''' Calls GetAcadState again and again, with no pause and no limit, until one call succeeds,
    ''' then returns whether AutoCAD is idle.
    ''' </summary>
    Public Function IsQuiescent() As Boolean
        Dim boolSuccess As Boolean
        boolSuccess = False
        While Not boolSuccess
            Try
                IsQuiescent = ACADApp.GetAcadState.IsQuiescent
                boolSuccess = True
            Catch ex As Exception
                boolSuccess = False
            End Try
        End While
    End Function
    ''' <summary>
    ''' Ignored while the window is maximized, because a size set then would not be seen.
    ''' </summary>
    Public Sub Width(ByVal val As Integer)
        If ACADApp.WindowState <> AcWindowState.acMax Then
            ACADApp.Width = val
        End If
    End Sub
    ''' <summary>
    ''' Returns 0 while maximized, since the result is assigned only in a normal or minimized state.
    ''' </summary>
    Public Function Width() As Integer
        If ACADApp.WindowState <> AcWindowState.acMax Then
            Width = ACADApp.Width
        End If
    End Function
    ''' <summary>
    ''' Returns 0 while maximized, since the result is assigned only in a normal or minimized state.
    ''' </summary>
    Public Function Height() As Integer
        If ACADApp.WindowState <> AcWindowState.acMax Then
            Height = ACADApp.Height
        End If
    End Function
    Public Sub Height(ByVal val As Integer)
        If ACADApp.WindowState <> AcWindowState.acMax Then
            ACADApp.Height = val
        End If
    End Sub
    ''' <summary>
    ''' Discards unsaved changes, because SaveChanges is passed as False.
    ''' </summary>
    Public Sub ActiveDocClose()
        ACADApp.ActiveDocument.Close(False)
    End Sub
    ''' <summary>
    ''' SendCommand queues the string as if it were typed, so the command may still be running when
    ''' this returns.
    ''' </summary>
    Public Sub ActiveDocSendCommand(ByVal val As String)
        ACADApp.ActiveDocument.SendCommand(val)
    End Sub
    Public Sub ActiveDocSaveAs(ByVal val As String)
        ACADApp.ActiveDocument.SaveAs(val)
    End Sub
    Public Sub ActiveDocWindowState(ByVal val As Integer)
        ACADApp.ActiveDocument.WindowState = val
    End Sub
    Public Sub DocOpen(ByVal val As String)
        ACADApp.Documents.Open(val)
    End Sub
    Public Sub DocOpen(ByVal val As String, ByVal bReadOnly As Boolean)

        ACADApp.Documents.Open(val, bReadOnly)

    End Sub
    ''' <summary>
    ''' Returns the name of AutoCAD's default plot device from its output preferences.
    ''' </summary>
    Public Function Printer() As String
        Printer = ACADApp.Preferences.Output.DefaultOutputDevice
    End Function

    'OpenObjectDBX

    Public Function DBXLayerCount() As Integer
        ' Reads the drawing opened into oDBXDoc by DBXDocOpen or a method before it; indexes for
        ' the Name accessors run from 0 to this count minus 1.
        DBXLayerCount = oDBXDoc.Layers.Count
    End Function
    Public Function DBXLayerName(ByVal val As Integer) As String
        DBXLayerName = oDBXDoc.Layers.Item(val).Name
    End Function
    Public Sub DBXDocOpen(ByVal val As String)
        oDBXDoc.Open(val)
    End Sub
    Public Function DBXBlockCount() As Integer
        DBXBlockCount = oDBXDoc.Blocks.Count
    End Function
    Public Function DBXBlockName(ByVal val As Integer) As String
        DBXBlockName = oDBXDoc.Blocks.Item(val).Name
    End Function
    
    ''' <summary>
    ''' Zooms the active drawing's view to the extents of its contents.
    ''' </summary>
    Public Sub ZoomExtents()

        ACADApp.ZoomExtents()

    End Sub
    Public Sub Quit()
        ACADApp.Quit()
        ' ReleaseComObject followed by FinalReleaseComObject drops the wrapper's reference count
        ' to zero, so this object keeps no hold on the quitting process.
        If Marshal.IsComObject(ACADApp) Then
            Marshal.ReleaseComObject(ACADApp)
            Marshal.FinalReleaseComObject(ACADApp)
        End If
    End Sub
    Public Function GetVariable(ByVal [var] As String) As Integer


        ' Spins without pause until AutoCAD reports idle, then waits a further half second before
        ' reading.
        While Not ACADApp.GetAcadState.IsQuiescent
        End While
        '4/27/2016 Vb10 proc slow here
        Thread.Sleep(500)

        Try
            'bug 957 The drawing is being inserted in endmill orientation instead of default orientation
            ' count 957
            GetVariable = ACADApp.ActiveDocument.GetVariable([var])
        Catch ex1 As Exception
            Try

                ' One retry after a failed read. If that also fails, the error is shown and the
                ' function returns 0.
                GetVariable = ACADApp.ActiveDocument.GetVariable([var])
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Function
    ''' <summary>
    ''' Waits for AutoCAD to go idle, then writes the system variable. Any failure, including in the
    ''' wait, is swallowed, so callers get no sign that the value was not set.
    ''' </summary>
    Public Sub SetVariable(ByVal [var] As String, ByVal val As Integer)
        Try

            While Not ACADApp.GetAcadState.IsQuiescent
            End While
            ACADApp.ActiveDocument.SetVariable([var], val)
        Catch ex As Exception

        End Try
    End Sub
    Public Sub New()
        Dim oFilter As IMessageFilter = Nothing

        ' Registers this object as the COM message filter for the calling thread. COM accepts this
        ' only on a single-threaded apartment thread. The returned result and the previous filter
        ' in oFilter are not used.
        ' Without COM (Mono) there is no ole32 and no filter to register.
        Try
            CoRegisterMessageFilter(Me, oFilter)
        Catch ex As DllNotFoundException
        End Try
    End Sub

    ''' <summary>
    ''' Dispose only sets this flag; it releases neither ACADApp nor oDBXDoc, which are released
    ''' through Quit and KillObjectDBX.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region
    '********************************************************
    '* Purpose: Control dialog boxes.
    '* Inputs: dwCallType: Info about the call.
    '* hTaskCaller: Caller's task handle.
    '* dwTickCount: Milliseconds since last input.
    '* lpInterfaceInfo: Unused for now.
    '* Returns: SERVERCALL_ISHANDLED to indicate the call is handled
    '* (all others currently not supported).
    '* Called by: Application object or system when concurrency.
    '* contentions occur.
    '* Calls: None.
    '* Date: 11/20/97
    '********************************************************
    Function HandleInComingCall( _
            ByVal dwCallType As Int32, _
            ByVal hTaskCaller As IntPtr, _
            ByVal dwTickCount As Int32, _
            ByVal lpInterfaceInfo As IntPtr) _
            As Int32 Implements IMessageFilter.HandleInComingCall

        ' 0 is SERVERCALL_ISHANDLED, so calls coming in from AutoCAD are always accepted.
        Return 0

    End Function

    '********************************************************
    '* Purpose: Control retries as a result of SERVERCALL_RETRYLATER.
    '* Inputs: hTaskCallee: callee's task handle.
    '* dwTickCount: Milliseconds that have elapsed since last attempt.
    '* dwRejectionType: Type of call rejection.
    '* Returns: 0 (retry immediately), how long to wait (0 to 100), or -1.
    '* (abort).
    '* Called by: Application object or system when concurrency.
    '* contentions occur.
    '* Calls: None.
    '* Date: 11/20/97
    '********************************************************
    Function RetryRejectedCall( _
            ByVal hTaskCallee As IntPtr, _
            ByVal dwTickCount As Int32, _
            ByVal dwRejectType As Int32) _
            As Int32 Implements IMessageFilter.RetryRejectedCall

        ' This return value will cause a dialog box to appear
        ' when OLE is in a busy state. May create a dialog box
        ' structure later with vis basic to call in the future
        ' to cut down on this box - probably VB bug
        Return 1000

    End Function

    '********************************************************
    '* Purpose: Handle messages while waiting for response.
    '* Inputs: hTaskCallee: Callee's task handle.
    '* dwTickCount: Milliseconds that have elapsed since last input.
    '* dwPendingType: Type of pending call.
    '* Returns: 1: Don't process, but dispatch.
    '* Called by: Application object or system when concurrency.
    '* contentions occur.
    '* Calls: None.
    '* Date: 11/20/97
    '********************************************************
    Function MessagePending( _
            ByVal hTaskCallee As IntPtr, _
            ByVal dwTickCount As Int32, _
            ByVal dwPendingType As Int32) _
            As Int32 Implements IMessageFilter.MessagePending

        ' Returning 1 asks COM to keep waiting without handling the pending message itself.
        Return 1

    End Function

    ''' <summary>
    ''' The window is set to normal state first, because size changes are ignored by the Width and
    ''' Height members while it is maximized. Visible is read before and written back after, so the
    ''' resize leaves visibility as it was.
    ''' </summary>
    Public Sub MinimizeWindow()
        'Properties Category
        'Appearance Category
        Dim bVisStatus As Boolean

        bVisStatus = ACADApp.Visible
        ACADApp.WindowState = AcWindowState.acNorm
        ACADApp.Width = 426   '629=office res
        ACADApp.Height = 342   '480-office res
        ACADApp.Visible = bVisStatus
    End Sub
    Public Sub MaximizeWindow()
        'Properties Category
        'Appearance Category
        Dim bVisStatus As Boolean

        bVisStatus = ACADApp.Visible
        ' Briefly made visible before maximizing; the saved visibility is put back afterwards.
        ACADApp.Visible = True
        ACADApp.WindowState = AcWindowState.acMax

        ACADApp.Visible = bVisStatus
    End Sub
    ''' <summary>
    ''' Reads the size live from the application, unlike objDim, which holds the size at start-up.
    ''' </summary>
    Public Function GetAcadDimension() As AcadDimension
        GetAcadDimension.nHeight = ACADApp.Height
        GetAcadDimension.nWidth = ACADApp.Width
    End Function

    ''' <summary>
    ''' Puts back the size recorded at InitACAD and, unlike the other window methods, always leaves
    ''' AutoCAD visible.
    ''' </summary>
    Public Sub RestoreAcadDimensions()
        Try
            ACADApp.WindowState = AcWindowState.acNorm
            ACADApp.Height = objDim.nHeight
            ACADApp.Width = objDim.nWidth
            ACADApp.Visible = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub MoveACADWindowOff()
        ACADApp.WindowTop = 0
        ACADApp.WindowLeft = 0
    End Sub
    ''' <summary>
    ''' Negative coordinates place the frame beyond the top-left corner of the primary screen.
    ''' </summary>
    Public Sub MoveACADWindowOff1()
        ACADApp.WindowTop = -1000
        ACADApp.WindowLeft = -1000
    End Sub
    Public Function ReturnTop() As Integer
        ReturnTop = ACADApp.WindowTop
    End Function
    Public Function ReturnLeft() As Integer
        ReturnLeft = ACADApp.WindowLeft
    End Function

    ''' <summary>
    ''' Close is called with no arguments, so unsaved drawings are handled by AutoCAD's own default.
    ''' A close that throws ends the loop with the exception.
    ''' </summary>
    Public Sub DocCloseAll()
        While ACADApp.Documents.Count > 0
            ACADApp.Documents.Item(0).Close()
        End While
    End Sub
    Public Function GetSingleDocumentMode() As Boolean
        GetSingleDocumentMode = ACADApp.Preferences.System.SingleDocumentMode
    End Function
    Public Sub SetSingleDocumentMode(Mode As Boolean)
        ACADApp.Preferences.System.SingleDocumentMode = Mode
    End Sub

    ''' <summary>
    ''' Imports into the active drawing through the AcadApplication reference directly, with the
    ''' same arguments ActiveDocImp takes.
    ''' </summary>
    Public Sub ActiveDocImport(ByVal sFname As String, ByVal InsertPoint As Object, ByVal scaleFactor As Double)
        ACADApp.ActiveDocument.Import(sFname, InsertPoint, scaleFactor)
    End Sub

End Class
