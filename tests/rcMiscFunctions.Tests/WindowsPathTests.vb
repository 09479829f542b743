' The names of listed files as the program cuts them from the full paths the file lists give
' (under Mono, Directory.GetFiles joins with "/" and My.Computer.FileSystem gives Unix paths).
Imports System.IO
Imports Xunit

Public Class WindowsPathTests

    <Fact>
    Public Sub PartNameIsTheNameOfEachListedFile()
        Dim U As New rcMiscFunctions.clsUtility
        Dim d As String = "C:\Temp\Names" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Directory.CreateDirectory(d & "\Sub")
        File.WriteAllText(d & "\1x1.prt", "")
        File.WriteAllText(d & "\Door.dwg", "")
        Try
            Dim fs = New Microsoft.VisualBasic.Devices.Computer().FileSystem
            ' The knowledge, post and DOIT lists (Directory.GetFiles of a "C:\..." folder).
            Assert.Equal({"1x1.prt", "Door.dwg"}, Directory.GetFiles(d).Select(AddressOf U.GetPartNameFromPath).OrderBy(Function(n) n))
            ' Clear AutoNEST and the Add Part picker (My.Computer.FileSystem).
            Assert.Equal({"1x1.prt", "Door.dwg"}, fs.GetFiles(d & "\").Select(AddressOf U.GetPartNameFromPath).OrderBy(Function(n) n))
            Assert.Equal({"Sub"}, fs.GetDirectories(d).Select(AddressOf U.GetPartNameFromPath))
            Assert.Equal("Door", U.StripExtension(Directory.GetFiles(d, "*.dwg")(0)))
        Finally
            Directory.Delete(d, True)
        End Try
    End Sub

End Class
