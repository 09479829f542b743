Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports rcNewDataLayer.clsInterface

''' <summary>
''' COM entry point of the import plug-in. Before calling XCLMain or XCLMainNew, callers set Data
''' and the run properties (FileName, SavedFormat, Automated, CommandLine, DefaultMaterial,
''' UseDefaultQTY). The imported rows come back in ds.
''' </summary>
<System.Runtime.InteropServices.ProgId("clsXCL.clsXCLMain")> Public Class clsXCLMain
    Public DataCollection As rcIWDataCollection.clsDataCollection
    Public Data As rcNewDataLayer.clsInterface
    ''' <summary>
    ''' One DataSet per instance. Every call hands this same object to the form and returns it, so
    ''' repeated calls on one instance return the same DataSet object.
    ''' </summary>
    Public ds As System.Data.DataSet = New System.Data.DataSet
    Private mvarProductName As String 'local copy
    Private mvarAutomated As Boolean 'local copy
    Private mvarRequestedProcess As String 'local copy
    Private mvarFileName As String 'local copy
    Private mvarImpWiz As String 'local copy
    Private mvarSavedFormat As String 'local copy
    Private mvarTemplate As String 'local copy
    Private mvarVerbose As String 'local copy
    Public CommandLine As Boolean = False
    Public DefaultMaterial As String = ""
    Public UseDefaultQTY As Boolean = False
    Private mvarBatchJobOptions As String
    Private mvarDeleteOptions As String
    Public Property DeleteOptions() As String
        Get

            DeleteOptions = mvarDeleteOptions

        End Get
        Set(value As String)

            mvarDeleteOptions = value

        End Set
    End Property
    Public Property BatchJobOptions() As String
        Get

            BatchJobOptions = mvarBatchJobOptions

        End Get
        Set(value As String)

            mvarBatchJobOptions = value

        End Set
    End Property

    Public Property ProductName() As String
        Get
            'used when reading a property value
            'the Get procedure is used when you want to return a value of a property

            ProductName = mvarProductName
        End Get
        Set(value As String)
            'used when assigning a value to a property, on the left side of an assignment
            'the Set procedure is used when you want to assign a value to a property.
            mvarProductName = value
        End Set
    End Property

    Public Property Automated() As Boolean
        Get
            'used when reading a property value
            'the Get procedure is used when you want to return a value of a property

            Automated = mvarAutomated
        End Get
        Set(value As Boolean)
            'used when assigning a value to a property, on the left side of an assignment
            'the Set procedure is used when you want to assign a value to a property.
            mvarAutomated = value
        End Set
    End Property

    Public Property RequestedProcess() As String
        Get
            'used when reading a property value
            'the Get procedure is used when you want to return a value of a property

            RequestedProcess = mvarRequestedProcess
        End Get
        Set(value As String)
            'used when assigning a value to a property, on the left side of an assignment
            'the Set procedure is used when you want to assign a value to a property.
            mvarRequestedProcess = value
        End Set
    End Property

    Public Property FileName() As String
        Get
            'used when reading a property value
            'the Get procedure is used when you want to return a value of a property

            FileName = mvarFileName
        End Get
        Set(value As String)
            'used when assigning a value to a property, on the left side of an assignment
            'the Set procedure is used when you want to assign a value to a property.
            mvarFileName = value
        End Set
    End Property

    Public Property ImpWiz() As String
        Get
            'used when reading a property value
            'the Get procedure is used when you want to return a value of a property

            ImpWiz = mvarImpWiz
        End Get
        Set(value As String)
            'used when assigning a value to a property, on the left side of an assignment
            'the Set procedure is used when you want to assign a value to a property.
            mvarImpWiz = value
        End Set
    End Property

    Public Property SavedFormat() As String
        Get
            'used when reading a property value
            'the Get procedure is used when you want to return a value of a property

            SavedFormat = mvarSavedFormat
        End Get
        Set(value As String)
            'used when assigning a value to a property, on the left side of an assignment
            'the Set procedure is used when you want to assign a value to a property.
            mvarSavedFormat = value
        End Set
    End Property

    Public Property Template() As String
        Get
            'used when reading a property value
            'the Get procedure is used when you want to return a value of a property

            Template = mvarTemplate
        End Get
        Set(value As String)
            'used when assigning a value to a property, on the left side of an assignment
            'the Set procedure is used when you want to assign a value to a property.
            mvarTemplate = value
        End Set
    End Property

    Public Property Verbose() As String
        Get
            'used when reading a property value
            'the Get procedure is used when you want to return a value of a property

            Verbose = mvarVerbose
        End Get
        Set(value As String)
            'used when assigning a value to a property, on the left side of an assignment
            'the Set procedure is used when you want to assign a value to a property.
            mvarVerbose = value
        End Set
    End Property

    ''' <summary>
    ''' Opens the new import wizard. psAutomated True calls ShowMe(True) on FileName; otherwise the
    ''' wizard runs interactively. If any step throws, a message box is shown and the function returns Nothing
    ''' instead of ds, so callers must test for Nothing.
    ''' </summary>
    Public Function XCLMainNew(ByVal psAutomated As Boolean, Optional ByRef psTemplateData As rc_wcf_RemoteCommAPI.clsGlobalStructures.TemplatePartdata = Nothing, Optional ByVal IsTemplate As Boolean = False) As System.Data.DataSet

        Dim objNewImpWiz As New x_frmNewImpWiz

        ' ds and Data are handed over before ShowMe so the form works against the DataSet this
        ' method returns.
        objNewImpWiz.ds = ds

        objNewImpWiz.Data = Data
        Try
            If psAutomated Then
                objNewImpWiz.ShowMe(True, "", Me.FileName)
            Else
                objNewImpWiz.ShowMe()
            End If
            objNewImpWiz.FileName = Me.FileName
            objNewImpWiz.sExcelFileName = Me.FileName
            objNewImpWiz.Dispose()
            objNewImpWiz = Nothing

            XCLMainNew = ds

        Catch ex As Exception
            If Not objNewImpWiz Is Nothing Then objNewImpWiz.Dispose()
            MsgBox("Error in XCLMain: " & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Same as the overload above, but an automated run also passes the saved format name and file
    ''' to ShowMe. The interactive path ignores both.
    ''' </summary>
    Public Function XCLMainNew(ByVal psAutomated As Boolean, ByVal psTemplateData As rc_wcf_RemoteCommAPI.clsGlobalStructures.TemplatePartdata, ByVal psSavedFormat As String, ByVal psFileName As String) As System.Data.DataSet

        Dim objNewImpWiz As New x_frmNewImpWiz

        objNewImpWiz.ds = ds

        objNewImpWiz.Data = Data
        Try
            ' psSavedFormat and psFileName reach the form only on the automated branch.
            If psAutomated Then
                objNewImpWiz.ShowMe(True, psSavedFormat, psFileName)
            Else
                objNewImpWiz.ShowMe()
            End If
            objNewImpWiz.FileName = Me.FileName
            objNewImpWiz.sExcelFileName = Me.FileName
            objNewImpWiz.Dispose()
            objNewImpWiz = Nothing

            XCLMainNew = ds

        Catch ex As Exception
            If Not objNewImpWiz Is Nothing Then objNewImpWiz.Dispose()
            MsgBox("Error in XCLMain: " & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Automated False shows frmMain as a modal dialog. Automated True never shows the form and
    ''' drives it step by step. With an empty FileName the automated path imports nothing and
    ''' returns ds as it was. Any exception gives a message box and a Nothing result.
    ''' </summary>
    Public Function XCLMain(Optional ByRef psTemplateData As rc_wcf_RemoteCommAPI.clsGlobalStructures.TemplatePartdata = Nothing, Optional ByVal IsTemplate As Boolean = False) As System.Data.DataSet

        Dim nFormatID As Short


        Dim objclsXclm As New frmMain

        objclsXclm.ds = ds

        objclsXclm.Data = Data
        Try
            If Automated = False Then
                objclsXclm.ShowDialog()
            Else
                objclsXclm.StatusBar1.Items(1).Text = "Data File: " & FileName
                objclsXclm.sExcelFileName = Me.FileName
                If Len(Me.FileName) > 0 Then
                    Dim objFormat As rcNewDataLayer.WizFormat
                    ' The lookup uses the trimmed name. A format that is not found leaves
                    ' nFormatID at 0 and does not stop the run; ApplyFormat below still receives
                    ' SavedFormat untrimmed.
                    objFormat = Data.Entity_List_WizFormats.Retrieve(SavedFormat.Trim())
                    If Not objFormat Is Nothing Then
                        nFormatID = objFormat.FormatID
                    End If

                    ' Copied to the form before any of the load, import or processing calls that
                    ' follow.
                    objclsXclm.DefaultMaterial = Me.DefaultMaterial
                    objclsXclm.UseDefaultQTY = Me.UseDefaultQTY

                    ' This order is kept: load the form's lists, select and apply the saved
                    ' format, import the file, then process the rows.
                    objclsXclm.InitialLoad()
                    objclsXclm.cboSavedFormat.Text = SavedFormat
                    objclsXclm.ApplyFormat(SavedFormat)
                    ' The path goes through a local and is written back to FileName, so whatever
                    ' the import call leaves in that variable becomes the current file name.
                    Dim sFile As String = Me.FileName
                    objclsXclm.ImportExcelSpreadsheet(sFile)
                    Me.FileName = sFile
                    objclsXclm.FileName = Me.FileName

                    objclsXclm.StatusBar1.Items(1).Text = "Data File: " & FileName

                    ' Puts the controls in the state of a finished interactive load, although the
                    ' form is not shown on this path.
                    objclsXclm.btnRefresh.Enabled = True
                    objclsXclm.btnImport.Enabled = True
                    objclsXclm.btnSaveFormat.Enabled = True
                    objclsXclm.cboSavedFormat.Enabled = True
                    objclsXclm.txtHeaderRows.Enabled = True

                    ' A command-line run passes True and the file name to ProcessImportedData.
                    ' Otherwise it passes False and an empty name.
                    If Not CommandLine Then
                        objclsXclm.ProcessImportedData(False, "", Nothing)
                    Else
                        objclsXclm.ProcessImportedData(True, Me.FileName, Nothing)
                    End If


                End If
            End If
            ' The form is released here; the caller gets only ds.
            objclsXclm.Dispose()
            objclsXclm = Nothing

            XCLMain = ds

        Catch ex As Exception
            If Not objclsXclm Is Nothing Then objclsXclm.Dispose()
            MsgBox("Error in XCLMain: " & ex.Message)
        End Try

    End Function

    Public Function ReturnVersion() As String

        ' Major.Minor.Revision, skipping Build. For example, version 4.5.1234.7 gives "4.5.7".
        ReturnVersion = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision

    End Function
    ''' <summary>
    ''' ProductName starts as "CSV" for every new instance; callers can overwrite it.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()

        ProductName = "CSV"

    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

End Class
