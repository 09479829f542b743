''' <summary>
''' Exposes two version strings: a fixed display version assembled from a stored suffix, and the
''' running assembly's Major.Minor.Build.Revision number.
''' </summary>
Public Class clsVersionInfo
    Private mRCIMVersion As String = ".2.15"
    ''' <summary>
    ''' Read once per instance, when the object is constructed.
    ''' </summary>
    Private mRCIMBuildVersion As String = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision
    Private bIsRCIM2011 As Boolean = False
    Public ReadOnly Property RCIMVersion()
        Get
            ' Yields "Version 2012.2.15".
            Return "Version 2012" & mRCIMVersion
        End Get
    End Property
    Public ReadOnly Property RCIMBuildVersion()
        Get
            Return mRCIMBuildVersion
        End Get
    End Property
End Class
