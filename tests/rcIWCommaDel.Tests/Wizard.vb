Imports System.IO
Imports System.Reflection

''' <summary>
''' Drives a wizard the way a user would: runs the host entry point, which shows the wizard
''' modally; once the wizard is up, does the user's part on it. Message boxes it raises are closed
''' and their texts kept; an input box gets the next of the answers given.
''' </summary>
Friend Module Wizard
    Public Messages As New List(Of String)
    Public Answers As New Queue(Of String)

    Public Function Run(Of T)(formName As String, userPart As Action(Of Form), entry As Func(Of T)) As T
        Messages.Clear()
        Dim started As Boolean = False
        Dim handler As EventHandler =
            Sub(s, e)
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    If Not f.Visible Then Continue For
                    If f.Name = formName AndAlso Not started Then
                        started = True
                        userPart(f)
                        If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                    ElseIf f.Name <> formName Then
                        Dim box = f.Controls.OfType(Of TextBox).FirstOrDefault()
                        If box IsNot Nothing AndAlso Answers.Count > 0 Then
                            box.Text = Answers.Dequeue()
                            f.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "OK").PerformClick()
                        Else
                            Messages.Add(String.Join("|", f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) x.GetValue(f))))
                            f.Close()
                        End If
                    End If
                Next
            End Sub
        AddHandler Application.Idle, handler
        Try
            Return entry()
        Finally
            RemoveHandler Application.Idle, handler
        End Try
    End Function

    ''' <summary>Calls a member of the wizard the way its own events do.</summary>
    Public Function CallOn(target As Object, name As String, ParamArray args() As Object) As Object
        Dim m = target.GetType().GetMethods(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance).First(Function(x) x.Name = name AndAlso x.GetParameters().Length = args.Length)
        Return m.Invoke(target, args)
    End Function

    Public Function Field(Of T)(target As Object, name As String) As T
        Dim t0 As Type = target.GetType()
        Do
            Dim fi = t0.GetField(name, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance)
            If fi IsNot Nothing Then Return CType(fi.GetValue(target), T)
            Dim pi = t0.GetProperty(name, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance)
            If pi IsNot Nothing Then Return CType(pi.GetValue(target), T)
            t0 = t0.BaseType
        Loop
    End Function

    ''' <summary>A folder under C:\Temp (the run folder's drive C:), named in Windows form.</summary>
    Public Function NewFolder(prefix As String) As String
        Dim d = "C:\Temp\" & prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>A DXF file whose entities section holds the given (layer, text) TEXT entities.</summary>
    Public Sub WriteDxf(file As String, ParamArray texts()() As String)
        Dim l As New List(Of String) From {"0", "SECTION", "2", "ENTITIES", "0", "LINE", "8", "0", "10", "0", "20", "0", "11", "10", "21", "5"}
        For Each t In texts
            l.AddRange({"0", "TEXT", "8", t(0), "10", "1", "20", "1", "40", "0.2", "1", t(1)})
        Next
        l.AddRange({"0", "ENDSEC", "0", "EOF"})
        System.IO.File.WriteAllLines(file, l)
    End Sub
End Module
