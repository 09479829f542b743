Imports Microsoft.Win32

''' <summary>
''' Settings and helpers for the parts. Folders come from where the program keeps them: the
''' install folder from the registry (AppFolder), the queues and working folder from the
''' SystemDefaults row of the open data layer. The text helpers are those of rcMiscFunctions.
''' </summary>
Public Class clsSettings

    Private Const APP_KEY As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA"

    ''' <summary>
    ''' Set by the data layer when it opens: gives a SystemDefaults value by column name.
    ''' </summary>
    Public Shared SystemDefaultReader As Func(Of String, Object)

    Private ReadOnly Utility As New rcMiscFunctions.clsUtility

    Private Shared Function RegText(ByVal psName As String) As String
        Dim v As Object = Registry.GetValue(APP_KEY, psName, "")
        If v Is Nothing Then Return ""
        Return CStr(v)
    End Function

    Private Shared Function SysDefText(ByVal psName As String) As String
        If SystemDefaultReader Is Nothing Then Return ""
        Dim v As Object = SystemDefaultReader(psName)
        If v Is Nothing OrElse IsDBNull(v) Then Return ""
        Return CStr(v).Trim
    End Function

    ''' <summary>Install folder (registry AppFolder), with backslashes.</summary>
    Public ReadOnly Property RCIMROOT As String
        Get
            Return RegText("AppFolder").Replace("/", "\").TrimEnd("\"c)
        End Get
    End Property

    ''' <summary>Working folder: SystemDefaults RcimLoc, else the install folder.</summary>
    Public ReadOnly Property RCIMWork As String
        Get
            Dim s As String = SysDefText("RcimLoc")
            If s.Length = 0 Then s = RCIMROOT
            Return s.TrimEnd("\"c)
        End Get
    End Property

    ''' <summary>Folder the job files of a run are written to (SystemDefaults DefaultInQueue).</summary>
    Public ReadOnly Property sDefaultInQueue As String
        Get
            Return SysDefText("DefaultInQueue").TrimEnd("\"c)
        End Get
    End Property

    ''' <summary>Folder of the scrap files (SystemDefaults DefaultStaticQueue).</summary>
    Public ReadOnly Property sDefaultStaticQueue As String
        Get
            Return SysDefText("DefaultStaticQueue").TrimEnd("\"c)
        End Get
    End Property

    ''' <summary>Registry flag: write every material to the material list, not only those of the job.</summary>
    Public ReadOnly Property ExportAllMaterialDuringJobRun As Boolean
        Get
            Return RegText("ExportAllMaterialDuringJobRun").Trim.ToUpper = "TRUE"
        End Get
    End Property

    ''' <summary>Registry flag: rebuild a package's .xsd from the entity properties before reading it.</summary>
    Public ReadOnly Property CleanInCommingPAGSchema As Boolean
        Get
            Return RegText("CleanInCommingPAGSchema").Trim.ToUpper = "TRUE"
        End Get
    End Property

    ''' <summary>Longest part path an import accepts (registry PathToPartLengthLimit, else 255).</summary>
    Public ReadOnly Property PathToPartLengthLimit As Integer
        Get
            Dim n As Integer
            If Integer.TryParse(RegText("PathToPartLengthLimit"), n) AndAlso n > 0 Then Return n
            Return 255
        End Get
    End Property

    ''' <summary>Folder database backups go to (registry DatabaseBackupLocation).</summary>
    Public Property DatabaseBackupLocation As String
        Get
            Return RegText("DatabaseBackupLocation")
        End Get
        Set(ByVal value As String)
            Registry.SetValue(APP_KEY, "DatabaseBackupLocation", If(value, ""))
        End Set
    End Property

    ''' <summary>Name of the default database in RCIMWork\Automation\bin\DBSettings.xml.</summary>
    Public ReadOnly Property CurrentlyActiveDatabase As String
        Get
            Dim sFile As String = RCIMWork & "\Automation\bin\DBSettings.xml"
            If Not IO.File.Exists(sFile) Then Return ""
            Dim dsSettings As New DataSet
            If IO.File.Exists(IO.Path.ChangeExtension(sFile, ".xsd")) Then dsSettings.ReadXmlSchema(IO.Path.ChangeExtension(sFile, ".xsd"))
            dsSettings.ReadXml(sFile)
            If dsSettings.Tables.Count = 0 Then Return ""
            For Each row As DataRow In dsSettings.Tables(0).Rows
                If row.Table.Columns.Contains("IsDefaultDatabase") AndAlso CStr(row("IsDefaultDatabase")).Trim.ToUpper = "TRUE" Then Return CStr(row("Database"))
            Next
            Return ""
        End Get
    End Property

    Public Function CheckNull(ByVal psVariant As Object, ByVal psImpliedType As clsGlobalEnums.nVarType, Optional ByVal psDefaultValue As Object = Nothing) As Object
        Dim kind As rcMiscFunctions.clsUtility.nVarType
        Select Case psImpliedType
            Case clsGlobalEnums.nVarType.String : kind = rcMiscFunctions.clsUtility.nVarType.vrstring
            Case clsGlobalEnums.nVarType.Integer, clsGlobalEnums.nVarType.nVarTypeDouble : kind = rcMiscFunctions.clsUtility.nVarType.vrInteger
            Case clsGlobalEnums.nVarType.Date : kind = rcMiscFunctions.clsUtility.nVarType.vrDate
            Case clsGlobalEnums.nVarType.nVBoolean : kind = rcMiscFunctions.clsUtility.nVarType.vrBoolean
            Case Else : kind = 0
        End Select
        Return Utility.CheckNull(psVariant, kind, psDefaultValue)
    End Function

    Public Function CheckBooleanNull(ByVal psVariable As Object) As Boolean
        Return Utility.CheckBooleanNull(psVariable)
    End Function

    Public Function Paddit(ByVal InString As Object, ByVal PadLen As Integer) As String
        Return Utility.Paddit(InString, PadLen)
    End Function

    Public Function StripExt(ByVal psFileName As String) As String
        Return Utility.StripExt(psFileName)
    End Function

    Public Function ConvertBoolean(ByVal psBoolVal As Boolean) As String
        Return Utility.ConvertBoolean(psBoolVal)
    End Function

    Public Function GetPath(ByVal psPath As String) As String
        Return Utility.GetPath(psPath)
    End Function

    Public Function GetPartType(ByVal psString As String) As String
        Return Utility.GetPartType(psString)
    End Function

    Public Function ReturnGUID() As String
        Return Utility.ReturnGUID()
    End Function

    Public Function GenCNCSheetName(ByVal psJobName As String, ByVal psMatName As String, ByVal psMatAttrib As String, _
                                    ByVal psLabel1 As String, ByVal psLabel2 As String, ByVal psKey As Integer) As String
        Return Utility.GenCNCSheetName(psJobName, psMatName, psMatAttrib, psLabel1, psLabel2, psKey)
    End Function

    ''' <summary>Deletes every file in the folder (not its subfolders).</summary>
    Public Sub DeleteFilesFromFolder(ByVal psFolder As String)
        For Each sFile As String In IO.Directory.GetFiles(psFolder)
            IO.File.Delete(sFile)
        Next
    End Sub

End Class
