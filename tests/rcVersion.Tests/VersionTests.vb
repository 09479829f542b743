Imports Xunit

Public Class VersionTests
    <Fact>
    Public Sub VersionStrings()
        Dim v As New rcVersion.clsVersionInfo
        ' The version text is fixed and does not depend on the build.
        Assert.Equal("Version 2012.2.15", v.RCIMVersion)
        ' Major.Minor.Build.Revision of the running program
        Dim a = System.Reflection.Assembly.GetEntryAssembly()
        ' Under some test hosts there is no entry assembly; then only the four-part format of the
        ' build version is checked.
        Dim n = If(a Is Nothing, Nothing, a.GetName().Version)
        Assert.Matches("^\d+\.\d+\.\d+\.\d+$", CStr(v.RCIMBuildVersion))
        If n IsNot Nothing Then Assert.Equal(n.Major & "." & n.Minor & "." & n.Build & "." & n.Revision, v.RCIMBuildVersion)
    End Sub
End Class
