' Stand-in for the TorraRex web service (clsNewData, SOAP 1.1 document/literal, namespace http://tempuri.org/): refuses every authorisation and token request.
Imports System.IO
Imports System.Net
Imports System.Xml
Imports System.Xml.Linq

''' <summary>
''' Answers on 127.0.0.1 (default http://127.0.0.1:8731/TorraRex/, or the prefix given as the first
''' argument). Authorisation requests get "not authorised", token requests "no token for this
''' serial", ReturnCurrentServerTime the current time, InsertLockLog is accepted and logged to the
''' console; any other operation gets a SOAP fault.
''' </summary>
Module Program
    Private ReadOnly SoapNs As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private ReadOnly Ns As XNamespace = "http://tempuri.org/"

    Sub Main(ByVal args() As String)
        Dim prefix As String = If(args.Length > 0, args(0), "http://127.0.0.1:8731/TorraRex/")
        Dim listener As New HttpListener
        listener.Prefixes.Add(prefix)
        listener.Start()
        Console.WriteLine("TorraRex stand-in listening on " & prefix)
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Answer(ctx)
            Catch ex As Exception
                Console.WriteLine("error: " & ex.Message)
                ctx.Response.Abort()
            End Try
        Loop
    End Sub

    Private Sub Answer(ByVal ctx As HttpListenerContext)
        If ctx.Request.HttpMethod <> "POST" Then
            ctx.Response.StatusCode = 405
            ctx.Response.Close()
            Return
        End If
        Dim request As XDocument
        Using r As New StreamReader(ctx.Request.InputStream)
            request = XDocument.Parse(r.ReadToEnd())
        End Using
        Dim op As XElement = request.Root.Element(SoapNs + "Body").Elements().First()
        Dim arg As XElement = op.Elements().FirstOrDefault()
        Dim name As String = op.Name.LocalName
        Dim now As String = XmlConvert.ToString(Date.Now, XmlDateTimeSerializationMode.Local)
        Dim result As XElement
        Dim status As Integer = 200
        Console.WriteLine(name & "(" & If(arg Is Nothing, "", If(arg.HasElements, String.Join(", ", arg.Elements().Select(Function(e) e.Name.LocalName & "=" & e.Value)), arg.Value)) & ")")
        If name = "ReturnCurrentServerTime" Then
            result = Reply(name, now)
        ElseIf name = "InsertLockLog" Then
            result = Reply(name, If(arg Is Nothing, Nothing, arg.Elements().Where(Function(e) Not e.Name.LocalName.StartsWith("ReturnStatus") AndAlso e.Name.LocalName <> "primGUID")), Field("primGUID", Guid.NewGuid.ToString), _
                           Field("ReturnStatus", "true"), Field("ReturnStatusMessage", ""))
        ElseIf name.Contains("Token") Then
            result = Reply(name, Field("SerialNumber", If(arg Is Nothing, "", arg.Value)), Field("Disabled", "true"), _
                           Field("ReturnStatus", "true"), Field("ReturnStatusMessage", "No token is held for this serial number."), Field("ReturnValue", "1"))
        ElseIf name.Contains("Auth") Then
            result = Reply(name, Field("Serial", If(arg Is Nothing, "", arg.Value)), Field("Active", "false"), Field("PermAuth", "false"), _
                           Field("DeActivateDate", now), Field("DaysLeft", "0"), Field("SystemDate", now), _
                           Field("ReturnStatus", "true"), Field("ReturnStatusMessage", "This serial number is not authorised."), Field("ReturnValue", "1"))
        Else
            status = 500
            result = New XElement(SoapNs + "Fault", New XElement("faultcode", "soap:Client"), _
                                  New XElement("faultstring", "The operation " & name & " is not offered here."))
        End If
        Dim envelope As New XDocument(New XElement(SoapNs + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", SoapNs), _
                                                   New XElement(SoapNs + "Body", result)))
        Dim body As Byte() = New Text.UTF8Encoding(False).GetBytes(envelope.ToString(SaveOptions.DisableFormatting))
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        ctx.Response.ContentLength64 = body.Length
        ctx.Response.OutputStream.Write(body, 0, body.Length)
        ctx.Response.Close()
    End Sub

    ' <opResponse xmlns="http://tempuri.org/"><opResult>content</opResult></opResponse>
    Private Function Reply(ByVal op As String, ByVal ParamArray content() As Object) As XElement
        Return New XElement(Ns + (op & "Response"), New XElement(Ns + (op & "Result"), content))
    End Function

    Private Function Field(ByVal name As String, ByVal value As String) As XElement
        Return New XElement(Ns + name, value)
    End Function
End Module
