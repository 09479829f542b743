Imports System.IO
Imports System.Reflection
Imports Xunit

Public Class KBnxTests
    ' Shows the wizard through the host entry point; once it is up, reads the file the way its
    ' Select button does and closes it. Message boxes the reader raises are answered and kept.
    Private Shared Function RunWizard(file As String, messages As List(Of String)) As rcIWDataCollection.clsDataCollection
        Dim handler As EventHandler = Nothing
        handler = Sub(s, e)
                      For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                          ' Tag serves as a done flag on the form itself, so the import runs once
                          ' per shown form although Idle fires repeatedly; each run's new form
                          ' starts with Tag Nothing.
                          If f.Name = "frmMain" AndAlso f.Visible AndAlso f.Tag Is Nothing Then
                              f.Tag = "done"
                              ' ImportCabvisJob is private, so it is found with NonPublic binding
                              ' and invoked with the file path as its only argument.
                              f.GetType().GetMethod("ImportCabvisJob", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {file})
                              f.Close()
                          ElseIf f.Name <> "frmMain" AndAlso f.Visible Then
                              ' Any other visible window is taken for a message box: its private
                              ' string fields are joined with "|" into one entry, and the window
                              ' is closed.
                              messages.Add(String.Join("|", f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) x.GetValue(f))))
                              f.Close()
                          End If
                      Next
                  End Sub
        AddHandler Application.Idle, handler
        Try
            ' CabVismain returns its collection only after the handler has closed the form.
            Return New rcIWKBnx.clsKBnxMain().CabVismain()
        Finally
            RemoveHandler Application.Idle, handler
        End Try
    End Function

    <Fact>
    Public Sub ReadsJobFileIntoCollection_AndRejectsBadFile()
        Dim d = Path.Combine(Path.GetTempPath(), "kbnx" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Dim f = Path.Combine(d, "job.txt")
        ' Lines starting with ^ are headers; the text after the first header's label and spaces
        ' becomes the first part's LabelInfo2.
        File.WriteAllLines(f, {"^JOB HEADER    Smith Kitchen 42", "^SECOND HEADER", "CAB01,Maple,F1,T1,H1,MEL34,30,2,1,18,B", "CAB02.dxf,Oak,F2,T2,H2,MEL58,24,3,1,18,N"})
        Dim msgs As New List(Of String)
        Dim dc = RunWizard(f.Replace("/", "\"), msgs)
        Assert.Empty(msgs)
        Assert.Equal(2, dc.ImpDataItems.Count)
        Dim p1 = dc.ImpDataItems(1), p2 = dc.ImpDataItems(2)
        ' The job file's folder is put in front and ".dxf" added, so CAB01 becomes ...\CAB01.dxf,
        ' while CAB02.dxf keeps its single extension.
        Assert.Equal(d.Replace("/", "\") & "\CAB01.dxf", p1.PartName)
        Assert.Equal(d.Replace("/", "\") & "\CAB02.dxf", p2.PartName)
        ' The material is the sixth field and the quantity the eighth; the last field decides
        ' Backside: B gives "2", N gives "0".
        Assert.Equal({"MEL34", "2", "Maple", "2", "Cabinet No.", "Smith Kitchen 42", "90", "True"}, {p1.PartMaterial, p1.Qty, p1.Description, p1.Backside, p1.LabelInfo1, p1.LabelInfo2, p1.RotateAngle, CStr(p1.ShapeDone)})
        Assert.Equal({"MEL58", "3", "Oak", "0", "Cabinet No."}, {p2.PartMaterial, p2.Qty, p2.Description, p2.Backside, p2.LabelInfo1})

        ' a record cut short: nothing is kept and the user is told
        File.WriteAllLines(f, {"^JOB HEADER    X", "CAB01,Maple,F1,T1,H1,MEL34,30,2,1,18,B", "CAB02,Oak,F2"})
        ' msgs is still empty from the first run, so any message found here came from this file.
        dc = RunWizard(f.Replace("/", "\"), msgs)
        Assert.Equal(0, dc.ImpDataItems.Count)
        Assert.True(msgs.Any(Function(m) m.Contains("Invalid file format.")), String.Join(";", msgs))

        ' a job file with its header lines only: no parts, no error
        File.WriteAllLines(f, {"^JOB HEADER    X", "^SECOND HEADER"})
        msgs.Clear()
        dc = RunWizard(f.Replace("/", "\"), msgs)
        Assert.Equal(0, dc.ImpDataItems.Count)
        Assert.Empty(msgs)
        Directory.Delete(d, True)
    End Sub
End Class
