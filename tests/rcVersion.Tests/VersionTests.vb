Imports Xunit

Public Class VersionTests
    <Fact>
    Public Sub VersionStrings()
        Dim v As New rcVersion.clsVersionInfo
        Assert.Equal("Version 2012.2.15", v.RCIMVersion)
        ' Major.MajorRevision.Minor.MinorRevision. of the running program
        Dim a = System.Reflection.Assembly.GetEntryAssembly()
        Dim n = If(a Is Nothing, Nothing, a.GetName().Version)
        Assert.Matches("^\d+\.\d+\.\d+\.\d+\.$", CStr(v.RCIMBuildVersion))
        If n IsNot Nothing Then Assert.Equal(n.Major & "." & n.MajorRevision & "." & n.Minor & "." & n.MinorRevision & ".", v.RCIMBuildVersion)
    End Sub
End Class
