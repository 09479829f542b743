Imports System.Net.Sockets
Imports System.Collections.ObjectModel
Imports System.Runtime.ExceptionServices
Imports System.ComponentModel
Imports System.Threading

Imports OsEnums = rcMiscFunctions.OsEnums

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmLSPEngine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fields declared with As New get their instances from the field initializers, which run
    ''' before the constructor body. These objects therefore already exist when InitializeComponent
    ''' builds the controls.
    ''' </summary>
    Dim LimitEvents As New rcNCScan.clsLimitEvents
    Dim LimitEvent As New rcNCScan.clsLimitEvent
    Dim ScanParms As New rcNCScan.clsNCScan.ScanParameters
    Dim NCScan As New rcNCScan.clsNCScan
    ''' <summary>
    ''' BlockWash is a Microsoft.VisualBasic.Collection, so its items are indexed from 1, not 0.
    ''' </summary>
    Dim BlockWash As New Collection()

    ''' <summary>
    ''' InitializeComponent assigns this as the form's Name, so changing it renames the form.
    ''' </summary>
    Private Const MODULE_NAME As String = "frmLSPEngine"

    ''' <summary>
    ''' RaiseEvent on this event does nothing when no handler is attached, so raising it is harmless
    ''' before any subscriber exists.
    ''' </summary>
    Public Event DoneProcessing As DoneProcessingEventHandler
    ''' <summary>
    ''' Declared without New, so this holds Nothing until something assigns it.
    ''' </summary>
    Private PostProcess As clsPostProcessing
    Public sBatchList As rcIWPackAndGo.clsGenericStrings

    Dim nWidth As Long
    Dim nHeight As Long
    ''' <summary>
    ''' Both counters are 64-bit Long values and both start at 0.
    ''' </summary>
    Dim nElapsedTime As Long, nBatchElapsedTime As Long
    Dim nTimerCount As Integer
    Dim nJobCount As Integer
    Dim nCurrentJob As Integer

    Dim bComplete As Boolean
    ''' <summary>
    ''' String fields here default to Nothing, not an empty string, until they are assigned.
    ''' </summary>
    Dim sBatchFolderName As String

    Private bCutMade As Boolean

    Private sTmpJobGUID As String
    Dim sFolderJobName As String

    Public sRunType As String
    Public bBatch As Boolean
    Public sJobGUID As String
    Public bIsTouchAndCut As Boolean
    Public sPartGUID As String
    Public sJobName As String
    Private sLogEntry As String
    ''' <summary>
    ''' Until they are assigned, both times hold Date.MinValue, which is midnight on 1 January of
    ''' year 1.
    ''' </summary>
    Private tStartTime As Date, tEndTime As Date

    Public ShapeDoneFileList As rcFileGen.clsShapeDoneFiles
    Dim shapedonefile As rcFileGen.clsShapeDoneFile
    Private sLabelFile As String
    Private sLabelFolder As String
    Private bBatchJobDone As Boolean
    Dim TiaraMatReport As New clsMatReportLineItems

    ''' <summary>
    ''' Holds Nothing until a Collection is assigned. Once one is, its items are indexed from 1.
    ''' </summary>
    Private JobList As Collection         'List of jobs

    Private sBatchWMFFolder As String

    Dim WMFFileList As clsWMFFileLists
    Dim WMFFile As clsWMFFileList
    Private sActivePost As String
    Private bLimitFormLoaded As Boolean
    Private bSetStartTime As Boolean

    ''' <summary>
    ''' InitializeComponent does not create this, so it stays Nothing until assigned. Its WithEvents
    ''' handlers attach only at that assignment.
    ''' </summary>
    Private WithEvents backgroundWorker1 As BackgroundWorker

    ''' <summary>
    ''' SERVER is localhost, so any endpoint built from these two constants names only the local
    ''' machine on port 9000.
    ''' </summary>
    Private Const PORT As Integer = 9000
    Private Const SERVER As String = "localhost"
    Dim ReportProcessor As New clsReportInformation
    Private lngContinuousJobId As Long
    ''' <summary>
    ''' The trailing backslash lets a file name be appended directly. As a field rather than a
    ''' Const, this path can be replaced at run time.
    ''' </summary>
    Private sDefaultQueueLocation As String = "C:\Router-SELTEVIA\Queues\"

    ''' <summary>
    ''' InitializeComponent creates the component container, the controls and the seven timers. The
    ''' As New fields above are already initialized when it runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The seven timers are created with Me.components as their container. Disposing it here
        ' disposes them too, so no Tick handler fires after the form is gone. components is
        ' Nothing only if InitializeComponent never ran.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not disposing is True, so the base form always releases its window
        ' handle.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLSPEngine))
        Me.lstEntries = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtJobName = New System.Windows.Forms.TextBox
        Me.txtJobType = New System.Windows.Forms.TextBox
        Me.txtCount = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblElapsedTime = New System.Windows.Forms.Label
        Me.lblBatchElapsedTimeLabel = New System.Windows.Forms.Label
        Me.lblBatchTime = New System.Windows.Forms.Label
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnOpenResultsFolder = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtStatusBox = New System.Windows.Forms.TextBox
        Me.tmFinishJob = New System.Windows.Forms.Timer(Me.components)
        Me.tmBatchElapsedTime = New System.Windows.Forms.Timer(Me.components)
        Me.tmModeMacro = New System.Windows.Forms.Timer(Me.components)
        Me.tmBatchTimer = New System.Windows.Forms.Timer(Me.components)
        Me.tmKillAcad = New System.Windows.Forms.Timer(Me.components)
        Me.tmACADEventTimer = New System.Windows.Forms.Timer(Me.components)
        Me.tmElapsedTime = New System.Windows.Forms.Timer(Me.components)
        Me.lblStartTime = New System.Windows.Forms.Label
        Me.txtStatus = New System.Windows.Forms.TextBox
        Me.dgEntries = New System.Windows.Forms.DataGridView
        CType(Me.dgEntries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstEntries
        '
        Me.lstEntries.FormattingEnabled = True
        Me.lstEntries.Location = New System.Drawing.Point(3, 52)
        Me.lstEntries.Name = "lstEntries"
        Me.lstEntries.Size = New System.Drawing.Size(662, 264)
        Me.lstEntries.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(231, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(215, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Job Type"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(215, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Job Name"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtJobName
        '
        Me.txtJobName.Location = New System.Drawing.Point(15, 26)
        Me.txtJobName.Name = "txtJobName"
        Me.txtJobName.Size = New System.Drawing.Size(213, 20)
        Me.txtJobName.TabIndex = 5
        '
        'txtJobType
        '
        Me.txtJobType.Location = New System.Drawing.Point(234, 26)
        Me.txtJobType.Name = "txtJobType"
        Me.txtJobType.Size = New System.Drawing.Size(213, 20)
        Me.txtJobType.TabIndex = 6
        '
        'txtCount
        '
        Me.txtCount.Location = New System.Drawing.Point(453, 26)
        Me.txtCount.Name = "txtCount"
        Me.txtCount.Size = New System.Drawing.Size(100, 20)
        Me.txtCount.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(63, 317)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(168, 20)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Start Time"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(259, 317)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(165, 20)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Elapsed Time"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblElapsedTime
        '
        Me.lblElapsedTime.BackColor = System.Drawing.Color.Black
        Me.lblElapsedTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblElapsedTime.ForeColor = System.Drawing.Color.Cyan
        Me.lblElapsedTime.Location = New System.Drawing.Point(255, 337)
        Me.lblElapsedTime.Name = "lblElapsedTime"
        Me.lblElapsedTime.Size = New System.Drawing.Size(169, 27)
        Me.lblElapsedTime.TabIndex = 10
        Me.lblElapsedTime.Text = "Label5"
        Me.lblElapsedTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBatchElapsedTimeLabel
        '
        Me.lblBatchElapsedTimeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBatchElapsedTimeLabel.Location = New System.Drawing.Point(442, 317)
        Me.lblBatchElapsedTimeLabel.Name = "lblBatchElapsedTimeLabel"
        Me.lblBatchElapsedTimeLabel.Size = New System.Drawing.Size(173, 20)
        Me.lblBatchElapsedTimeLabel.TabIndex = 11
        Me.lblBatchElapsedTimeLabel.Text = "Batch Elapsed Time"
        Me.lblBatchElapsedTimeLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblBatchElapsedTimeLabel.Visible = False
        '
        'lblBatchTime
        '
        Me.lblBatchTime.BackColor = System.Drawing.Color.Black
        Me.lblBatchTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBatchTime.ForeColor = System.Drawing.Color.Cyan
        Me.lblBatchTime.Location = New System.Drawing.Point(446, 337)
        Me.lblBatchTime.Name = "lblBatchTime"
        Me.lblBatchTime.Size = New System.Drawing.Size(169, 27)
        Me.lblBatchTime.TabIndex = 12
        Me.lblBatchTime.Text = "Label7"
        Me.lblBatchTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBatchTime.Visible = False
        '
        'btnOk
        '
        Me.btnOk.Enabled = False
        Me.btnOk.Location = New System.Drawing.Point(196, 393)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(122, 23)
        Me.btnOk.TabIndex = 13
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnOpenResultsFolder
        '
        Me.btnOpenResultsFolder.Enabled = False
        Me.btnOpenResultsFolder.Location = New System.Drawing.Point(381, 393)
        Me.btnOpenResultsFolder.Name = "btnOpenResultsFolder"
        Me.btnOpenResultsFolder.Size = New System.Drawing.Size(122, 23)
        Me.btnOpenResultsFolder.TabIndex = 14
        Me.btnOpenResultsFolder.Text = "Open Results Folder"
        Me.btnOpenResultsFolder.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(3, 428)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(662, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Trace Window"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtStatusBox
        '
        Me.txtStatusBox.Location = New System.Drawing.Point(3, 444)
        Me.txtStatusBox.Multiline = True
        Me.txtStatusBox.Name = "txtStatusBox"
        Me.txtStatusBox.Size = New System.Drawing.Size(662, 115)
        Me.txtStatusBox.TabIndex = 16
        '
        'lblStartTime
        '
        Me.lblStartTime.BackColor = System.Drawing.Color.Black
        Me.lblStartTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartTime.ForeColor = System.Drawing.Color.Cyan
        Me.lblStartTime.Location = New System.Drawing.Point(62, 337)
        Me.lblStartTime.Name = "lblStartTime"
        Me.lblStartTime.Size = New System.Drawing.Size(169, 27)
        Me.lblStartTime.TabIndex = 17
        Me.lblStartTime.Text = "lblStartTime"
        Me.lblStartTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(62, 367)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(553, 20)
        Me.txtStatus.TabIndex = 19
        '
        'dgEntries
        '
        Me.dgEntries.AllowUserToResizeRows = False
        Me.dgEntries.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgEntries.Location = New System.Drawing.Point(3, 52)
        Me.dgEntries.Name = "dgEntries"
        Me.dgEntries.Size = New System.Drawing.Size(662, 264)
        Me.dgEntries.TabIndex = 20
        '
        'frmLSPEngine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(669, 567)
        Me.Controls.Add(Me.dgEntries)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lblStartTime)
        Me.Controls.Add(Me.txtStatusBox)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnOpenResultsFolder)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblBatchTime)
        Me.Controls.Add(Me.lblBatchElapsedTimeLabel)
        Me.Controls.Add(Me.lblElapsedTime)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtCount)
        Me.Controls.Add(Me.txtJobType)
        Me.Controls.Add(Me.txtJobName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstEntries)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = MODULE_NAME
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Router-SELTEVIA Automation Job Status"
        CType(Me.dgEntries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' Assigning these WithEvents fields in InitializeComponent attaches any Handles methods to the
    ''' new controls. Reassigning a field later moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents lstEntries As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtJobName As System.Windows.Forms.TextBox
    Friend WithEvents txtJobType As System.Windows.Forms.TextBox
    Friend WithEvents txtCount As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblElapsedTime As System.Windows.Forms.Label
    Friend WithEvents lblBatchElapsedTimeLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' lblBatchTime and its caption label both start hidden. Their Text values are placeholders
    ''' until code sets them.
    ''' </summary>
    Friend WithEvents lblBatchTime As System.Windows.Forms.Label
    ''' <summary>
    ''' OK and Open Results Folder start disabled and are enabled only when the work finishes.
    ''' </summary>
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnOpenResultsFolder As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' Multiline is on but ScrollBars is left at its default of None, so text past the 115-pixel
    ''' height has no scroll bar.
    ''' </summary>
    Friend WithEvents txtStatusBox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' InitializeComponent sets neither Enabled nor Interval on any of these timers. Each starts
    ''' stopped with the default 100 ms interval, and its Tick handler runs on the UI thread.
    ''' </summary>
    Friend WithEvents tmFinishJob As System.Windows.Forms.Timer
    Friend WithEvents tmBatchElapsedTime As System.Windows.Forms.Timer
    Friend WithEvents tmModeMacro As System.Windows.Forms.Timer
    Friend WithEvents tmBatchTimer As System.Windows.Forms.Timer
    Friend WithEvents tmKillAcad As System.Windows.Forms.Timer
    Friend WithEvents tmACADEventTimer As System.Windows.Forms.Timer
    Friend WithEvents tmElapsedTime As System.Windows.Forms.Timer
    Friend WithEvents lblStartTime As System.Windows.Forms.Label
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    ''' <summary>
    ''' dgEntries has the same location and size as lstEntries. It is added to Controls first, so it
    ''' sits on top and covers the list unless one of them is hidden.
    ''' </summary>
    Friend WithEvents dgEntries As System.Windows.Forms.DataGridView
End Class
