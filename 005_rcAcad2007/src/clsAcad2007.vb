' Wraps one AutoCAD application, started by InitACAD, behind plain methods and re-raised events so
' that callers need no interop types. AutoCAD application and document events arrive through the
' WithEvents fields and are forwarded as this class's own events. The document field is rebound
' after each open, so close notices follow the latest drawing. A separate ObjectDBX document in
' oDBXDoc reads drawing files without opening them in the editor; it must be created by
' InitObjectDBX, which needs ACADApp, before the DBX read methods run. The constructor installs
' the object as the thread's COM message filter so calls a busy AutoCAD rejects are retried. The
' window size captured at start-up in objDim is reused when restoring or shutting AutoCAD down.
Option Strict Off
Option Explicit On
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports System.Runtime.InteropServices

''' <summary>
''' Exposes the class to COM clients under this ProgID.
''' </summary>
<ProgId("clsACAD2007_NET.clsACAD2007")> _
Public Class clsACAD2007
    Implements IMessageFilter

#Region "Diplaced from another Module"

    ''' <summary>
    ''' Standard ole32 entry point: the first argument becomes the thread's message filter, and the
    ''' second receives whichever filter was registered before.
    ''' </summary>
    Public Declare Function CoRegisterMessageFilter Lib "ole32.dll" (ByVal lpMessageFilter As IMessageFilter, ByRef lplpMessageFilter As IMessageFilter) As Integer

#End Region


    Const MODULE_NAME As String = "clsAcad2007"
    Const DLL_NAME As String = "rcAC2007.dll"


    ' local instance of AutoCAD application object (like AcadApplication)
    WithEvents ACADApp As AcadApplication

    ' ADDED from AutoCAD2000 Development
    Dim oDBXDoc As Common.AxDbDocument

    ' local instance of the open AutoCAD drawing object (like AcadDocument)
    WithEvents AcadDoc As AcadDocument

    ' Events raised by this class
    Public Event DocExit()

#Region "ACAD Application Events"

    Public Event AppActivate_Renamed()

    Public Event AppDeactivate()
    Public Event ARXLoaded(ByVal AppName As String)
    Public Event ARXUnloaded(ByVal AppName As String)
    Public Event BeginCommand(ByVal CommandName As String)

    ''' <summary>
    ''' Cancel is ByRef here and in the handler, so a listener that sets it passes the value back to
    ''' AutoCAD.
    ''' </summary>
    Public Event BeginFileDrop(ByVal FileName As String, ByRef Cancel As Boolean)

    Public Event BeginLisp(ByVal FirstLine As String)
    Public Event BeginModal()

    ''' <summary>
    ''' ByRef, so a listener's change to FileName flows back through the handler's ByRef parameter.
    ''' </summary>
    Public Event BeginOpen(ByRef FileName As String)

    ' will cause UPG010 errors, but AcadPlotEvent has no DrawingName member, so use AcadDocumentEvent instead
    Public Event BeginPlot(ByRef DrawingName As String)

    ''' <summary>
    ''' Raised from AutoCAD's BeginQuit; a listener setting Cancel to True passes that back to
    ''' AutoCAD.
    ''' </summary>
    Public Event BeginExit(ByRef Cancel As Boolean)
    Public Event BeginSave(ByVal FileName As String)
    Public Event EndCommand(ByVal CommandName As String)
    Public Event EndLisp()
    Public Event EndModal()
    Public Event EndOpen(ByVal FileName As String)

    ' will cause UPG010 errors, but AcadPlotEvent has no DrawingName member, so use AcadDocumentEvent instead
    Public Event EndPlot(ByVal DrawingName As String)

    Public Event EndSave(ByVal FileName As String)
    Public Event LispCancelled()
    Public Event NewDrawing()

    Public Event SysVarChanged(ByVal SysvarName As String, ByVal newVal As Object)

    Private Event WindowChanged(ByVal WindowState As Autodesk.AutoCAD.Interop.Common.AcWindowState)
    Public Event rcWindowChanged(ByVal intWindowState As Integer)


    Public Event WindowMovedOrResized(ByVal HWNDFrame As Integer, ByVal bMoved As Boolean)

#End Region


    ''' <summary>
    ''' Window height and width as read from ACADApp.Height and ACADApp.Width.
    ''' </summary>
    Public Structure AcadDimension
        Public nHeight As Long
        Public nWidth As Long
    End Structure

    ''' <summary>
    ''' Filled by InitACAD; read by KillAcad before Quit and by RestoreAcadDimensions.
    ''' GetAcadDimension uses its own local copy and leaves this field unchanged.
    ''' </summary>
    Dim objDim As AcadDimension


    Dim blnHide As Boolean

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
    ''' Cancel is handed on by reference, so the caller's answer reaches AutoCAD.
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

    Private Sub ACADApp_BeginOpen(ByRef FileName As String) Handles ACADApp.BeginOpen
        RaiseEvent BeginOpen(FileName)
    End Sub

    Private Sub ACADApp_BeginPlot(ByVal DrawingName As String) Handles ACADApp.BeginPlot
        RaiseEvent BeginPlot(DrawingName)
    End Sub

    ''' <summary>
    ''' AutoCAD's BeginQuit is surfaced under the name BeginExit.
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

        ' Rebinds the WithEvents document field so AcadDoc_BeginClose now tracks the drawing just
        ' opened.
        AcadDoc = ACADApp.ActiveDocument

        ' MY STANDARD LISP
        ActiveDocSendCommand("(load ""c:/Jalremex/ZalrelioImageMaker.lsp"") ")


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


    Private Sub ACADApp_rcWindowChanged(ByVal WindowState As Integer) Handles Me.rcWindowChanged
        RaiseEvent WindowChanged(WindowState)
    End Sub

    Private Sub ACADApp_WindowMovedOrResized(ByVal HWNDFrame As Integer, ByVal bMoved As Boolean) Handles ACADApp.WindowMovedOrResized
        RaiseEvent WindowMovedOrResized(HWNDFrame, bMoved)
    End Sub

#Region "ACAD Document Events"


    ''' <summary>
    ''' The closing drawing is still counted during BeginClose, so a count of 1 means the last
    ''' drawing is closing and DocExit fires only then.
    ''' </summary>
    Private Sub AcadDoc_BeginClose() Handles AcadDoc.BeginClose

        ' raise event that this document is closing
        ' single-doc interface cleaner
        ' if last document is closing, raise event to unload project
        If ACADApp.Documents.Count = 1 Then
            RaiseEvent DocExit()
        End If

    End Sub

#End Region


#Region "Create & Remove the rcAcadDocBase class"


    ''' <summary>
    ''' Needs ACADApp from InitACAD. Any earlier DBX document is released first, so repeated calls
    ''' don't leave COM references behind.
    ''' </summary>
    Public Sub InitObjectDBX()
        If oDBXDoc IsNot Nothing Then KillObjectDBX()
        oDBXDoc = ACADApp.GetInterfaceObject("ObjectDBX.AxDbDocument.17")
    End Sub

    ''' <summary>
    ''' Releases the COM reference only when a COM object is held; the field is cleared either way.
    ''' </summary>
    Public Sub KillObjectDBX()
        If Marshal.IsComObject(oDBXDoc) Then Marshal.ReleaseComObject(oDBXDoc)
        oDBXDoc = Nothing
    End Sub


    ''' <summary>
    ''' Repeats KillAcad until no running AutoCAD instance can be found or a step fails. Returns
    ''' True when no instance is left running.
    ''' </summary>
    Public Function ClearACADStack() As Boolean

        ' Each KillAcad pass closes drawings or quits one instance. With one drawing open, one
        ' pass closes it and the next pass, now at zero drawings, quits.
        While KillAcad()

        End While

        ' If GetActiveObject still finds an instance, the Try completes without a Return and the
        ' function yields its default, False.
        Try
            Marshal.ReleaseComObject(Marshal.GetActiveObject("AutoCAD.Application"))
        Catch
            Return True
        End Try

    End Function

    ''' <summary>
    ''' Acts on whatever instance GetActiveObject returns, not on ACADApp. It returns False when
    ''' no instance is running or a step fails. All closes discard unsaved changes.
    ''' </summary>
    Private Function KillAcad() As Boolean

        Dim bReturn As Boolean
        Dim oAcadApp As AcadApplication

        bReturn = True

        ' With Resume Next, a failing COM step does not stop the method; Err is checked after the
        ' Select to set the result.
        On Error Resume Next

        oAcadApp = Marshal.GetActiveObject("AutoCAD.Application")

        ' No running instance: nothing to close, and False ends the ClearACADStack loop.
        If (Err.Number <> 0) Then
            Err.Clear()
            bReturn = False
        Else

            Select Case oAcadApp.Documents.Count

                Case 0
                    ' Size is restored only when InitACAD captured both values; before any capture
                    ' both are 0 and the window is left as is.
                    If objDim.nHeight > 0 And objDim.nWidth > 0 Then
                        oAcadApp.Height() = objDim.nHeight
                        oAcadApp.Width() = objDim.nWidth
                    End If
                    oAcadApp.Quit()
                    Marshal.FinalReleaseComObject(oAcadApp)

                Case 1
                    ' Forcing single-document mode before closing the only drawing; this pass does
                    ' not quit, so ClearACADStack calls again and the zero-drawing case quits.
                    oAcadApp.Preferences.System.SingleDocumentMode = True
                    oAcadApp.Documents.Item(0).Close(False)

                Case Else

                    ' With 3 drawings open, item 0 is closed twice to leave 1, then the last is
                    ' closed below before Quit.
                    While oAcadApp.Documents.Count <> 1

                        oAcadApp.Documents.Item(0).Close(False)
                        ' Stops the loop on a failed close; otherwise Count would never reach 1
                        ' and the loop would spin.
                        If Err.Number <> 0 Then Exit While

                    End While

                    oAcadApp.Preferences.System.SingleDocumentMode = True
                    oAcadApp.Documents.Item(0).Close(False)

                    If objDim.nHeight > 0 And objDim.nWidth > 0 Then
                        oAcadApp.Height() = objDim.nHeight
                        oAcadApp.Width() = objDim.nWidth
                    End If
                    oAcadApp.Quit()
                    Marshal.FinalReleaseComObject(oAcadApp)

            End Select

        End If

        ' Any error in the branches above, including the Exit While case, makes this pass report
        ' False.
        If Err.Number <> 0 Then bReturn = False

        oAcadApp = Nothing

        Return bReturn

    End Function

    ''' <summary>
    ''' objDim is filled with the window size on either creation path, and RestoreAcadDimensions
    ''' uses those values.
    ''' </summary>
    Public Sub InitACAD()

        ' instantiate the AutoCAD application
        Try
            ' Binds to AutoCAD through its ProgID; the size read here is what KillAcad and
            ' RestoreAcadDimensions later put back.
            ACADApp = CreateObject("AutoCAD.Application")
            objDim.nHeight = ACADApp.Height
            objDim.nWidth = ACADApp.Width

        Catch ex As Exception
            Try
                ' Fallback when CreateObject throws.
                ACADApp = New AcadApplication
                objDim.nHeight = ACADApp.Height
                objDim.nWidth = ACADApp.Width
            Catch exIn As Exception


                ' When both attempts fail the error is only shown, and ACADApp stays unset for
                ' every later call.
                MsgBox("The initialization of AutoCAD 2007 failed in the module " & _
                System.Reflection.MethodBase.GetCurrentMethod.Name _
                & ". The error reported was " & exIn.Message)

            End Try
        End Try

    End Sub


    ''' <summary>
    ''' Needs oDBXDoc from InitObjectDBX. Scans each layout's block for the first non-empty TEXT on
    ''' layer MATERIAL, comparing layer and type case-insensitively. When none is found it returns
    ''' Nothing.
    ''' </summary>
    Public Function GetMaterial(ByVal psFileName As String) As String

        Dim sMaterial As String

        Dim ACADEnt As AcadEntity
        Dim properText As AcadText
        Dim ACADBlk As AcadBlock
        Dim oLayout As AcadLayout

        oDBXDoc.Open(psFileName)

        For Each oLayout In oDBXDoc.Layouts
            ACADBlk = oLayout.Block
            For Each ACADEnt In ACADBlk
                If UCase(ACADEnt.ObjectName) = "ACDBTEXT" Then
                    'its a text

                    properText = ACADEnt
                    If UCase(properText.Layer) = "MATERIAL" And Len(properText.TextString) > 0 Then
                        sMaterial = properText.TextString

                        ' Leaves both loops at once so the first match wins.
                        GoTo TextFound
                    End If

                End If

            Next ACADEnt
        Next oLayout

TextFound:
        ' possibility for long material descriptions to be wrong-line wrapped into a NCPCFG variable block

        Return sMaterial


    End Function

    ''' <summary>
    ''' psFilename is not read; the search runs on whatever drawing oDBXDoc already holds, so a DBX
    ''' open must come first.
    ''' </summary>
    Public Function DoesScrapKnowledgeExist(ByVal psFilename) As Boolean

        Dim bReply As Boolean


        bReply = False


        For I As Integer = 0 To oDBXDoc.Blocks.Count - 1

            ' Block names are compared in upper case, so "Know_Scrap" also matches.
            If oDBXDoc.Blocks.Item(I).Name.ToUpper() = "KNOW_SCRAP" Then
                bReply = True
                Exit For

            End If

        Next

        Return bReply

    End Function

    ''' <summary>
    ''' Needs oDBXDoc from InitObjectDBX. Returns the trimmed text of the first non-empty TEXT on
    ''' layer 0 inside a block named NCPCFG, or "" when none exists.
    ''' </summary>
    Public Function GetPost(ByVal psFileName As String) As String

        Dim I As Integer
        Dim A As Integer
        Dim properText As Common.AcadText

        oDBXDoc.Open(psFileName)

        For I = 0 To oDBXDoc.Blocks.Count - 1


            If oDBXDoc.Blocks.Item(I).Name.ToUpper() = "NCPCFG" Then


                For A = 0 To oDBXDoc.Blocks.Item(I).Count - 1
                    ' loop thru the drawing entities -

                    If oDBXDoc.Blocks.Item(I).Item(A).ObjectName.ToUpper() = "ACDBTEXT" Then
                        ' its a text
                        properText = oDBXDoc.Blocks.Item(I).Item(A)
                        If UCase(properText.Layer) = "0" And Len(properText.TextString) > 0 Then

                            GetPost = Trim(properText.TextString)
                            ' Exit Function keeps the value already assigned to GetPost.
                            Exit Function
                        End If
                    End If


                Next A
            End If


        Next I

        GetPost = ""

    End Function



    ''' <summary>
    ''' Creates its own DBX document and releases it at the end, so the caller needs no
    ''' InitObjectDBX. Returns the first non-empty TEXT on layer NC_PARTNAME, or Nothing when none
    ''' is found.
    ''' </summary>
    Public Function ReadShapeDonePartNameLayer(ByVal psFileName As String) As String

        Dim ACADEnt As AcadEntity
        Dim properText As AcadText
        Dim ACADBlk As AcadBlock
        Dim oLayout As AcadLayout

        InitObjectDBX()

        Try
            oDBXDoc.Open(psFileName)
        Catch
            ' A failed open still releases the fresh DBX document before the exception reaches the
            ' caller.
            KillObjectDBX()
            Throw
        End Try

        For Each oLayout In oDBXDoc.Layouts
            ACADBlk = oLayout.Block
            For Each ACADEnt In ACADBlk
                If UCase(ACADEnt.ObjectName) = "ACDBTEXT" Then
                    'its a text

                    properText = ACADEnt
                    If UCase(properText.Layer) = "NC_PARTNAME" And Len(properText.TextString) > 0 Then
                        ReadShapeDonePartNameLayer = properText.TextString

                        GoTo TextFound
                    End If

                End If

            Next ACADEnt
        Next oLayout

TextFound:
        KillObjectDBX()

    End Function

    ''' <summary>
    ''' Creates and releases its own DBX document. Every layout is scanned with no early exit, and
    ''' True comes back if any TEXT on layer NC_NOROTATE reads exactly NC_NOROTATE.
    ''' </summary>
    Public Function ReadShapeDoneNoRotationLayer(ByVal psFileName As String) As Boolean

        Dim ACADEnt As AcadEntity
        Dim properText As AcadText
        Dim ACADBlk As AcadBlock
        Dim oLayout As AcadLayout

        InitObjectDBX()

        oDBXDoc.Open(psFileName)

        Dim bRotate As Boolean = False
        Dim sMarker As String

        For Each oLayout In oDBXDoc.Layouts
            ACADBlk = oLayout.Block
            For Each ACADEnt In ACADBlk
                If UCase(ACADEnt.ObjectName) = "ACDBTEXT" Then
                    'its a text

                    properText = ACADEnt
                    If UCase(properText.Layer) = "NC_NOROTATE" And Len(properText.TextString) > 0 Then
                        sMarker = properText.TextString

                        ' This text compare is case-sensitive, unlike the upper-cased layer
                        ' compare above.
                        If sMarker = "NC_NOROTATE" Then
                            bRotate = True
                        End If

                    End If

                End If

            Next ACADEnt
        Next oLayout

        KillObjectDBX()

        Return bRotate

    End Function

#End Region


#Region "ACAD windows management"

    Public Sub Visible(ByVal val As Boolean)
        ACADApp.Visible = val
    End Sub

    ''' <summary>
    ''' Setter and getter share the name WindowState and differ only by parameter.
    ''' </summary>
    Public Sub WindowState(ByVal val As Integer)
        ACADApp.WindowState = val
    End Sub

    Public Function WindowState() As Integer
        WindowState = ACADApp.WindowState
    End Function

#End Region

#Region "Document stuff"

    Public Sub SingleDocMode(ByVal val As Boolean)
        ACADApp.Preferences.System.SingleDocumentMode = val
    End Sub

    Public Function DocCount() As Integer
        DocCount = ACADApp.Documents.Count
    End Function

    ''' <summary>
    ''' Index is zero-based into Documents; changes are discarded.
    ''' </summary>
    Public Sub DocClose(ByVal val As Integer)
        ACADApp.Documents.Item(val).Close(False)
    End Sub

    Public Sub DocAdd()
        ACADApp.Documents.Add()
    End Sub

#End Region

#Region "COMMAND LINE CALLS"

    ''' <summary>
    ''' True when AutoCAD is idle and ready to accept calls; GetVariable and SetVariable poll the
    ''' same property.
    ''' </summary>
    Public Function IsQuiescent() As Boolean

        IsQuiescent = ACADApp.GetAcadState.IsQuiescent

    End Function

#End Region

#Region "Coordinates"

    Public Sub Width(ByVal val As Integer)
        ' Invalid state return nothing
        If ACADApp.WindowState = AcWindowState.acMax Then Exit Sub
        ACADApp.Width = val
    End Sub

    Public Function Width() As Integer
        ' Leaving early returns the Integer default, so a maximized window reports Width 0.
        If ACADApp.WindowState = AcWindowState.acMax Then Exit Function
        Width = ACADApp.Width
    End Function

    Public Function Height() As Integer
        ' Same rule as Width: 0 while maximized.
        If ACADApp.WindowState = AcWindowState.acMax Then Exit Function
        Height = ACADApp.Height
    End Function

    Public Sub Height(ByVal val As Integer)
        ' Invalid state return nothing
        If ACADApp.WindowState = AcWindowState.acMax Then Exit Sub
        ACADApp.Height = val
    End Sub

#End Region

#Region "Activedoc methods"

    Public Sub ActiveDocClose()
        ACADApp.ActiveDocument.Close(False)
    End Sub

    Public Sub ActiveDocSendCommand(ByVal val As String)
        ACADApp.ActiveDocument.SendCommand(val)
    End Sub

    Public Sub ActiveDocSaveAs(ByVal val As String)
        ACADApp.ActiveDocument.SaveAs(val)
    End Sub

    Public Sub ActiveDocWindowState(ByVal val As Integer)
        ACADApp.ActiveDocument.WindowState = val
    End Sub

#End Region


#Region "Open Document"

    Public Sub DocOpen(ByVal val As String)
        ACADApp.Documents.Open(val)
    End Sub

    Public Sub DocOpen(ByVal val As String, ByVal bReadOnly As Boolean)
        ACADApp.Documents.Open(val, bReadOnly)
    End Sub


#End Region

#Region "prefs"

    Public Function Printer() As String
        Printer = ACADApp.Preferences.Output.DefaultOutputDevice()
    End Function

#End Region

#Region "DBX Stuffs"

    Public Function DBXLayerCount() As Integer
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

#End Region

    Public Sub ZoomExtents()
        ACADApp.ZoomExtents()
    End Sub

    ''' <summary>
    ''' After Quit the final release drops every runtime reference to the COM object, so ACADApp
    ''' can't be used again without InitACAD.
    ''' </summary>
    Public Sub Quit()

        ACADApp.Quit()
        If Marshal.IsComObject(ACADApp) Then Marshal.FinalReleaseComObject(ACADApp)
    End Sub

    Public Function GetVariable(ByVal var As String) As Integer
        ' Blocks the caller with no delay or time limit until AutoCAD reports it is idle, then
        ' waits a further 500 ms before reading.
        Do While Not ACADApp.GetAcadState.IsQuiescent
        Loop
        System.Threading.Thread.Sleep(500)
        Dim valor As Integer
        Try
            valor = ACADApp.ActiveDocument.GetVariable(var)
        Catch ex As Exception
            Try
                ' One retry after a first failure; if it also fails, valor keeps its default and 0
                ' is returned.
                valor = ACADApp.ActiveDocument.GetVariable(var)
            Catch

            End Try
        End Try
        Return valor
    End Function

    ''' <summary>
    ''' Waits for an idle state like GetVariable, but without the extra pause; any failure,
    ''' including during the wait, is swallowed.
    ''' </summary>
    Public Sub SetVariable(ByVal var As String, ByVal val As Integer)
        Try       ''A veces no funciona!!, Error
            Do While Not ACADApp.GetAcadState.IsQuiescent
            Loop
            ACADApp.ActiveDocument.SetVariable(var, val)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returning 0 (SERVERCALL_ISHANDLED) accepts every incoming COM call.
    ''' </summary>
    Public Function HandleInComingCall(ByVal dwCallType As Integer, _
    ByVal hTaskCaller As IntPtr, _
    ByVal dwTickCount As Integer, _
    ByVal lpInterfaceInfo As IntPtr) As Integer _
    Implements IMessageFilter.HandleInComingCall

        Return 0

    End Function

    ''' <summary>
    ''' A value of 100 or more tells COM to retry the rejected call after that many milliseconds, so
    ''' here each rejection waits one second.
    ''' </summary>
    Public Function RetryRejectedCall(ByVal hTaskCallee As System.IntPtr, ByVal dwTickCount As Integer, ByVal dwRejectType As Integer) As Integer Implements IMessageFilter.RetryRejectedCall
        ' retry milliseconds
        Return 1000

    End Function

    ''' <summary>
    ''' 1 is PENDINGMSG_WAITNOPROCESS: COM keeps waiting for the outgoing call and does not dispatch
    ''' the pending message.
    ''' </summary>
    Public Function MessagePending(ByVal hTaskCallee As System.IntPtr, ByVal dwTickCount As Integer, ByVal dwPendingType As Integer) As Integer Implements IMessageFilter.MessagePending
        ' yield
        Return 1

    End Function


    Public Sub New()
        Dim prevFilter As IMessageFilter = Nothing
        ' Registers this object as the COM message filter for the calling thread, so calls AutoCAD
        ' rejects while busy are retried instead of failing. The previous filter is not kept or
        ' restored.
        ' Without COM (Mono) there is no ole32 and no filter to register.
        Try
            Dim stat As Integer = CoRegisterMessageFilter(Me, prevFilter)
        Catch ex As DllNotFoundException
        End Try
    End Sub


#Region "MININIZEWINDOW"


    ''' <summary>
    ''' Forces normal state and a fixed 426 by 342 size. The window is made visible for the change,
    ''' and its earlier visibility is put back afterwards.
    ''' </summary>
    Public Sub MinimizeWindow()

        Dim blnVisible As Boolean

        With ACADApp

            blnVisible = .Visible
            .Visible = True
            .WindowState = Autodesk.AutoCAD.Interop.Common.AcWindowState.acNorm
            .Width = 426
            .Height = 342
            .Visible = blnVisible

        End With 'ACADApp

    End Sub

#End Region

#Region "Maximize Window"

    ''' <summary>
    ''' Like MinimizeWindow, the window is shown only for the change, and its earlier visibility is
    ''' restored afterwards.
    ''' </summary>
    Public Sub MaximizeWindow()

        Dim blnVisible As Boolean

        With ACADApp

            blnVisible = .Visible
            .Visible = True
            .WindowState = Autodesk.AutoCAD.Interop.Common.AcWindowState.acMax
            .Visible = blnVisible

        End With 'ACADApp

    End Sub

#End Region

    Public Function GetAcadDimension() As AcadDimension
        ' Local variable shadowing the field, so the stored start-up size is not overwritten.
        Dim objDim As AcadDimension

        With ACADApp

            objDim.nHeight = Me.ACADApp.Height
            objDim.nWidth = Me.ACADApp.Width

        End With
        Return objDim
    End Function

    Public Sub RestoreAcadDimensions()
        Try
            ' Leaves the maximized state first so the stored height and width can take effect,
            ' then shows the window; any failure is only shown in a message box.
            ACADApp.WindowState = Autodesk.AutoCAD.Interop.Common.AcWindowState.acNorm
            ACADApp.Height = objDim.nHeight
            ACADApp.Width = objDim.nWidth
            ACADApp.Visible = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub DocCloseAll()

        ' Always closes item 0, so the loop stops once Documents.Count reaches 0.
        While ACADApp.Documents.Count > 0
            ACADApp.Documents.Item(0).Close()
        End While


    End Sub

    Public Function GetSingleDocumentMode() As Boolean
        Return ACADApp.Preferences.System.SingleDocumentMode
    End Function

    Public Sub SetSingleDocumentMode(ByVal Mode As Boolean)
        ACADApp.Preferences.System.SingleDocumentMode = Mode
    End Sub

    ''' <summary>
    ''' InsertPoint is passed through untouched to Import, which expects a point array.
    ''' </summary>
    Public Sub ActiveDocImport(ByVal sFname As String, ByVal InsertPoint As Object, ByVal scaleFactor As Double)
        ACADApp.ActiveDocument.Import(sFname, InsertPoint, scaleFactor)
    End Sub

End Class
