' Declares the working state of a partial Windows Forms class and its constructor, which only
' builds the designer controls through InitializeComponent. Fields hold scan objects, batch and
' job counters, timing values, output folders and file lists. Public flags that outside code can
' set choose the run type, batch mode and automated behaviour.
Option Explicit On
Imports rcFileGen
Imports rcIWPackAndGo

Partial Public Class frmLSPEngine
#Region "Instance Variables"
    ''' <summary>
    ''' Fields declared with New are created for each form instance as it is constructed, before
    ''' InitializeComponent runs.
    ''' </summary>
    Dim LimitEvents As New rcNCScan.clsLimitEvents
    Dim LimitEvent As New rcNCScan.clsLimitEvent
    Dim ScanParms As rcNCScan.clsNCScan.ScanParameters
    Dim NCScan As New rcNCScan.clsNCScan
    Dim BlockWash As New Collection

    Private Const MODULE_NAME As String = "frmLSPEngine"
    Public Event DoneProcessing As DoneProcessingEventHandler
    Private PostProcess As clsPostProcessing
    Public sBatchList As rcIWPackAndGo.clsGenericStrings
    Private nWidth As Long
    Private nHeight As Long
    Private nElapsedTime As Long
    Private nBatchElapsedTime As Long
    Private nTimerCount As Integer
    Private nJobCount As Integer
    Private nCurrentJob As Integer
    Private bComplete As Boolean
    Private sBatchFolderName As String
    Private bCutMade As Boolean
    Private sTmpJobGUID As String
    Private sFolderJobName As String
    Public sRunType As String
    Public bBatch As Boolean
    Public sJobGUID As String
    Public bIsTouchAndCut As Boolean
    Public sPartGUID As String
    Public sJobName As String
    Private sLogEntry As String
    Private tStartTime As Date
    Private tEndTime As Date
    Public ShapeDoneFileList As clsShapeDoneFiles
    Private shapedonefile As clsShapeDoneFile
    Private sLabelFile As String
    Private sLabelFolder As String
    Private bBatchJobDone As Boolean
    Private TiaraMatReport As New clsMatReportLineItems
    Private JobList As Collection
    Private sBatchWMFFolder As String
    Private WMFFileList As clsWMFFileLists
    Private WMFFile As clsWMFFileList
    Private sActivePost As String
    Private bLimitFormLoaded As Boolean
    Private bSetStartTime As Boolean
    Private ReportProcessor As New clsReportInformation
    Private lngContinuousJobId As Long
    Public bAutomated As Boolean
    Public bAutoExit As Boolean = False
    Public bCancelAutomated As Boolean = False
    ''' <summary>
    ''' The trailing backslash lets a file or folder name be appended by plain concatenation.
    ''' </summary>
    Dim sTempFolderLocation As String = "C:\JalreMex\Queues\"
#End Region

#Region "Public Constructor"

    ''' <summary>
    ''' Win32 import, Shared so it needs no instance; it takes a window handle and returns True when
    ''' that window was brought to the foreground.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll")> _
    Private Shared Function SetForegroundWindow(ByVal hwnd As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' The form's controls exist only after InitializeComponent returns, so any code that touches
    ''' them must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

End Class
