Imports System.IO
Imports Xunit

Public Class ACAD2011Tests
    ''' <summary>A drawing file for the stand-in to open (it keeps the bytes; it reads no geometry).</summary>
    Private Shared Function NewDrawing() As String
        Dim dwg = Path.Combine(Path.GetTempPath(), "rcAcad2011_" & Guid.NewGuid.ToString("N") & ".dwg")
        File.WriteAllBytes(dwg, New Byte() {65, 67, 49, 48, 50, 49})
        Return dwg
    End Function

    <Fact>
    Public Sub StartOpenCommandVariableClose()
        Dim acad As New rcAcad2011.clsACAD2011
        Dim commands As New List(Of String), changed As New List(Of String)
        AddHandler acad.BeginCommand, Sub(name) commands.Add(name)
        AddHandler acad.SysVarChanged, Sub(name, value) changed.Add(name & "=" & CStr(value))
        acad.InitACAD()
        Assert.Equal(1, acad.DocCount())            ' AutoCAD starts with a new drawing
        acad.DocOpen(NewDrawing())
        Assert.Equal(2, acad.DocCount())
        acad.ActiveDocSendCommand("_ZOOM _E ")
        Assert.Equal({"ZOOM"}, commands)
        acad.SetVariable("USERI3", 7)
        Assert.Equal(7, acad.GetVariable("USERI3"))
        Assert.Equal({"USERI3=7"}, changed)
        acad.ActiveDocClose()
        Assert.Equal(1, acad.DocCount())
    End Sub

    <Fact>
    Public Sub WashNestBlocks_SavesOnlyTheFilesThatExist()
        Dim acad As New rcAcad2011.clsACAD2011
        acad.InitACAD()
        Dim dwg = NewDrawing(), missing = Path.Combine(Path.GetTempPath(), "rcAcad2011_" & Guid.NewGuid.ToString("N") & ".dwg")
        Dim files As New Collection
        files.Add(dwg)
        files.Add(missing)
        acad.WashNestBlocks(files)
        Assert.Equal(New Byte() {65, 67, 49, 48, 50, 49}, File.ReadAllBytes(dwg))
        Assert.False(File.Exists(missing))
    End Sub

    <Fact>
    Public Sub WindowRules()
        ' The 2012 wrapper that 027 names is this class under its own name.
        Dim acad As New rcAcad2012.clsACAD2012
        acad.InitACAD()
        acad.DocOpen(NewDrawing())
        Assert.Equal(3, acad.WindowState())          ' opening a drawing maximises the window
        Assert.Equal(0, acad.Width())                ' and the size is not read while maximised
        acad.MinimizeWindow()
        Assert.Equal(1, acad.WindowState())
        Assert.Equal(426, acad.Width())
        Assert.Equal(342, acad.Height())
    End Sub
End Class
