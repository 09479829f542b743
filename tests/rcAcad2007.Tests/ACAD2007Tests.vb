Imports System.IO
Imports Xunit

Public Class ACAD2007Tests
    <Fact>
    Public Sub StartOpenCommandVariableClose()
        Dim dwg = Path.Combine(Path.GetTempPath(), "rcAcad2007_" & Guid.NewGuid.ToString("N") & ".dwg")
        ' DocOpen is given the path of a real file, so a few fixed bytes are written to a
        ' temporary .dwg named with a new GUID.
        File.WriteAllBytes(dwg, New Byte() {65, 67, 49, 48, 50, 49})
        Dim acad As New rcAcad2007.clsACAD2007
        Dim lisp As New List(Of String), commands As New List(Of String), changed As New List(Of String)
        AddHandler acad.BeginLisp, Sub(line) lisp.Add(line)
        AddHandler acad.BeginCommand, Sub(name) commands.Add(name)
        AddHandler acad.SysVarChanged, Sub(name, value) changed.Add(name & "=" & CStr(value))
        acad.InitACAD()
        acad.DocOpen(dwg)
        ' There are two documents after a single DocOpen, so InitACAD already leaves one document
        ' open.
        Assert.Equal(2, acad.DocCount())
        ' Every opened drawing gets the standard LISP loaded.
        Assert.Equal({"(load ""c:/Jalremex/ZalrelioImageMaker.lsp"")"}, lisp)
        acad.ActiveDocSendCommand("_QSAVE ")
        ' The name reported by BeginCommand drops the leading underscore and trailing space of the
        ' text that was sent.
        Assert.Equal({"QSAVE"}, commands)
        acad.SetVariable("FileDia", 0)
        Assert.Equal(0, acad.GetVariable("FILEDIA"))
        ' The variable is set as FileDia but read back and reported as FILEDIA, so the name is
        ' matched without regard to case.
        Assert.Equal({"FILEDIA=0"}, changed)
        acad.DocClose(1)
        Assert.Equal(1, acad.DocCount())
    End Sub
End Class
