' Opens the unpack wizard form, either hidden for automation or shown to the user, and returns the
' folder last used and the imported job's GUID. The constructor and the Data property write into
' the module-wide serial, application name and dbData. The most recently created or assigned
' instance therefore sets these for all code in the component.
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports rcGlobalExceptionHandler
Imports rcNewDataLayer
Imports rc_wcf_RemoteCommAPI.clsGlobalStructures

Imports System.IO

<System.Runtime.InteropServices.ProgId("clsPackAndGo_NET.clsPackAndGo")> _
Public Class clsPackAndGo

#Region " Constants "

    '------------------------------------------------------------------
    ' Constants common to all classes.
    '------------------------------------------------------------------
    Private Const FILE_NAME As String = "clsPackAndGo.vb"

#End Region

    Public Defaults As DataView


    ''' <summary>
    ''' When True, StartWizard unpacks Filename without showing the form.
    ''' </summary>
    Public Automate As Boolean
    Public Filename As String

    Public Function StartWizard(Optional ByVal psLocation As String = "") As ImportWizardReturnValue

        Dim objWizard As frmUnpack
        Dim returnValue As ImportWizardReturnValue
        returnValue = New ImportWizardReturnValue

        Try

            objWizard = New frmUnpack
            objWizard.PAG = Me

            ' While unpacking, the current directory is switched to the automation folder beneath
            ' RCIMROOT, then set back to RCIMROOT afterwards. A failure to change it is ignored so
            ' that the unpack still runs.
            If Automate Then

                Try
                    Directory.SetCurrentDirectory(bsPublicProperties.RCIMROOT & "\Automation\PackAndGo")
                Catch IgnoreException As Exception
                End Try

                objWizard.cmdPackPre(Filename)

                objWizard.Unpack()

                Try
                    Directory.SetCurrentDirectory(bsPublicProperties.RCIMROOT)
                Catch IgnoreException As Exception
                End Try

            Else
                ' In interactive mode, Filename is preloaded only if it names an existing file;
                ' otherwise the form opens with nothing preloaded.
                If System.IO.File.Exists(Filename) Then
                    objWizard.cmdPackPre(Filename)
                End If


                objWizard.ShowMe(psLocation)
            End If

            ' Keeps only the folder: "C:\Jobs\a.pag" gives "C:\Jobs". If an exception is raised,
            ' it is reported and returnValue comes back with whatever was set before the failure.
            returnValue.sLastLoc = Path.GetDirectoryName(objWizard.sLastPAGFileOpenLocation)
            returnValue.sJobGUID = objWizard.ImportedJobGUID
            objWizard = Nothing
        Catch ex As Exception
            bsPublicVariables.objExceptHandle.ReportAndLogError(bsPublicVariables.objExceptHandle.ReportErrorToGlobalHandler(ex, "", MethodBase.GetCurrentMethod().DeclaringType.FullName, MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

        Return returnValue
    End Function

    Private Sub Class_Initialize_Renamed()
    End Sub
    Public Sub New(Optional ByVal psSerial As String = "", Optional ByVal psApplicationName As String = "", Optional ByVal psData As clsInterface = Nothing)
        MyBase.New()
        Class_Initialize_Renamed()
        RCIMSerialNum = psSerial
        ReturnApplicationNameAndBuildVersion = psApplicationName
        dbData = psData
    End Sub

    ''' <summary>The data layer the wizard imports into (the host's Data); shared like dbData.</summary>
    Public WriteOnly Property Data() As clsInterface
        Set(ByVal value As clsInterface)
            dbData = value
        End Set
    End Property

    Public Function ReturnVersion() As String
        Dim strVersion As String
        strVersion = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & _
                        My.Application.Info.Version.Revision

        Return strVersion
    End Function

End Class
