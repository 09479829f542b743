' Runs one import and hands back the resulting data collection. A caller sets the properties and
' Data, then calls Custom1Main. Custom1Main creates a fresh clsDataCollection and gives that same
' instance to a new frmMain. It then either shows the form modally or drives it directly through
' file import, saved-format application and processing. The form is disposed before the collection
' is returned.
Option Strict Off
Option Explicit On

Imports rcIWDataCollection
Imports rcMiscFunctions

<System.Runtime.InteropServices.ProgId("clsCustom1Main_NET.clsCustom1Main")> Public Class clsCustom1Main

    Public Data As alraLio.clsData

#Region "Class Variables"
    ''' <summary>
    ''' Replaced by a new instance on every Custom1Main call; collections returned by earlier calls
    ''' are unaffected.
    ''' </summary>
    Public DataCollection As clsDataCollection
#End Region

#Region "Interface Properties"

    'Product Name
    Private mvarProductName As String 'local copy
    Public Property ProductName() As String
        Get
            ProductName = mvarProductName
        End Get
        Set(ByVal value As String)

            mvarProductName = value
        End Set
    End Property

    Private mvarAutomated As Boolean
    ''' <summary>
    ''' Defaults to False, so unless a caller sets it, Custom1Main shows the form for the user.
    ''' </summary>
    Public Property Automated() As Boolean
        Get
            Automated = mvarAutomated
        End Get
        Set(ByVal value As Boolean)

            mvarAutomated = value
        End Set
    End Property


    Private mvarRequestedProcess As String
    Public Property RequestedProcess() As String
        Get
            RequestedProcess = mvarRequestedProcess
        End Get
        Set(ByVal value As String)

            mvarRequestedProcess = value
        End Set
    End Property


    Private mvarFileName As String
    Public Property FileName() As String
        Get
            FileName = mvarFileName
        End Get
        Set(ByVal value As String)

            mvarFileName = value
        End Set
    End Property


    Private mvarImpWiz As String
    Public Property ImpWiz() As String
        Get
            ImpWiz = mvarImpWiz
        End Get
        Set(ByVal value As String)

            mvarImpWiz = value
        End Set
    End Property


    Private mvarSavedFormat As String
    Public Property SavedFormat() As String
        Get
            SavedFormat = mvarSavedFormat
        End Get
        Set(ByVal value As String)

            mvarSavedFormat = value
        End Set
    End Property


    Private mvarTemplate As String
    Public Property Template() As String
        Get
            Template = mvarTemplate
        End Get
        Set(ByVal value As String)

            mvarTemplate = value
        End Set
    End Property


    Private mvarVerbose As String
    Public Property Verbose() As String
        Get
            Verbose = mvarVerbose
        End Get
        Set(ByVal value As String)

            mvarVerbose = value
        End Set
    End Property

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' The form and this class share one clsDataCollection object, so whatever the form adds during
    ''' ShowDialog or ProcessImportedData is what this returns.
    ''' </summary>
    Public Function Custom1Main() As clsDataCollection
        Dim frmMain As New frmMain

        DataCollection = New clsDataCollection
        frmMain.DataCollection = DataCollection
        frmMain.Data = Data
        If Automated = False Then
            frmMain.ShowDialog()
        Else
            ' Items(1) is the second status bar item, since the item list is zero-based.
            frmMain.StatusBar1.Items(1).Text = "Data File: " & FileName
            ' Len treats an unset FileName as zero length, so with no file the import and control
            ' enabling are skipped, yet the saved format is still applied and processing still
            ' runs.
            If Len(FileName) > 0 Then
                Call frmMain.ImportExcelSpreadsheet(FileName)
                frmMain.FileName = FileName
                frmMain.StatusBar1.Items(1).Text = "Data File: " & FileName
                frmMain.btnRefresh.Enabled = True
                frmMain.btnImport.Enabled = True
                frmMain.btnSaveFormat.Enabled = True
                frmMain.cboSavedFormat.Enabled = True
                frmMain.txtHeaderRows.Enabled = True
            End If
            frmMain.cboSavedFormat.Text = SavedFormat
            frmMain.ApplyFormat(SavedFormat)
            frmMain.ProcessImportedData()
        End If
        frmMain.Dispose()
        Return DataCollection
    End Function

    Public Function ReturnVersion() As String
        ReturnVersion = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision
    End Function

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Called by the constructor so ProductName starts as "CSV" until a caller sets it.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()


        ' set/restore the product name
        ProductName = "CSV"

    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

#End Region

End Class
