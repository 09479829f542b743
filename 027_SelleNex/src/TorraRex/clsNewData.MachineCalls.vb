' Forwards each operation to a remote SOAP service through the base SoapHttpClientProtocol, either
' blocking the caller or running in the background. Each operation is a group of members. A
' synchronous function calls Invoke and casts the first element of the returned array. A pair of
' Async overloads starts the call, with the shorter one passing Nothing as the user state, and a
' private handler turns the framework's InvokeCompletedEventArgs into an event for that operation.
' The Async overloads and the handlers share per-operation callback fields, which are filled on
' first use and then reused. The name string given to Invoke or InvokeAsync must match the proxy
' method that carries the SoapDocumentMethod attribute, and the argument array must list
' parameters in their declared order.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Document/literal wrapped binding. The first argument is sent as the SOAPAction header,
        ''' and the request and response bodies are wrapped in elements named after the operation in
        ''' the tempuri.org namespace. Changing any of these values changes the XML the server
        ''' receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTickets_Open", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTickets_Open() As ReturnValue
            ' New Object(-1) {} has upper bound -1 and so holds zero elements, which matches an
            ' operation with no parameters. Invoke blocks until the response arrives, and a SOAP
            ' fault from the server surfaces as a thrown SoapException rather than a returned
            ' value.
            Dim results() As Object = Me.Invoke("GetTickets_Open", New Object(-1) {})
            ' The service's return value is always element 0 of the results array. CType raises
            ' InvalidCastException if the deserialized object is not a ReturnValue, so the
            ' declared return type must stay in step with the server's response element.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Convenience overload. With Nothing as the state, a subscriber to
        ''' GetTickets_OpenCompleted has no token to tell this call apart from other pending calls
        ''' of the same operation.
        ''' </summary>
        Public Overloads Sub GetTickets_OpenAsync()
            Me.GetTickets_OpenAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetTickets_OpenAsync(ByVal userState As Object)
            ' The delegate is created on the first asynchronous call and cached in the field.
            ' Later calls reuse it instead of building a new delegate each time.
            If (Me.GetTickets_OpenOperationCompleted Is Nothing) Then
                Me.GetTickets_OpenOperationCompleted = AddressOf Me.OnGetTickets_OpenOperationCompleted
            End If
            ' Returns at once without waiting. When the reply arrives, the base class invokes the
            ' cached callback through the synchronization context captured when this call was
            ' made, so in a UI application the event fires on the thread that started the call.
            Me.InvokeAsync("GetTickets_Open", New Object(-1) {}, Me.GetTickets_OpenOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTickets_OpenOperationCompleted(ByVal arg As Object)
            ' Tests the hidden field that Visual Basic generates behind the
            ' GetTickets_OpenCompleted event. With no subscriber, the reply, including any error,
            ' is dropped without an event args object ever being built.
            If (Not (Me.GetTickets_OpenCompletedEvent) Is Nothing) Then
                ' The callback argument comes typed as Object, so it is cast back to the
                ' framework's InvokeCompletedEventArgs to read the results array and status.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged. A subscriber
                ' should check Error and Cancelled before it trusts the result carried by the
                ' event arguments.
                RaiseEvent GetTickets_OpenCompleted(Me, New GetTickets_OpenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same binding style as the other operations. Only the SOAPAction and the wrapper element
        ''' name differ, and they select GetTickets_Closed on the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTickets_Closed", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTickets_Closed() As ReturnValue
            ' No arguments are sent, so the reply depends only on the server's state. The call
            ' blocks the calling thread for the full network round trip.
            Dim results() As Object = Me.Invoke("GetTickets_Closed", New Object(-1) {})
            ' Element 0 is cast to ReturnValue in the same way as the other ticket queries, so
            ' code reading the result can treat all four ticket calls alike.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTickets_ClosedAsync()
            Me.GetTickets_ClosedAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Several calls can be pending at once. Giving each a distinct userState lets the
        ''' GetTickets_ClosedCompleted handler match each reply to its request.
        ''' </summary>
        Public Overloads Sub GetTickets_ClosedAsync(ByVal userState As Object)
            If (Me.GetTickets_ClosedOperationCompleted Is Nothing) Then
                Me.GetTickets_ClosedOperationCompleted = AddressOf Me.OnGetTickets_ClosedOperationCompleted
            End If
            ' The string "GetTickets_Closed" must match the synchronous method's name. The base
            ' class uses that name to find the SOAP metadata, so renaming one side alone makes the
            ' call fail at run time.
            Me.InvokeAsync("GetTickets_Closed", New Object(-1) {}, Me.GetTickets_ClosedOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTickets_ClosedOperationCompleted(ByVal arg As Object)
            ' Guards RaiseEvent so that no GetTickets_ClosedCompletedEventArgs is allocated when
            ' nothing is listening.
            If (Not (Me.GetTickets_ClosedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTickets_ClosedCompleted(Me, New GetTickets_ClosedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTickets_Active", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTickets_Active() As ReturnValue
            ' The pattern is the same as the other parameterless ticket queries. Only the
            ' operation name passed to Invoke differs, and it must equal this function's name.
            Dim results() As Object = Me.Invoke("GetTickets_Active", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTickets_ActiveAsync()
            Me.GetTickets_ActiveAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetTickets_ActiveAsync(ByVal userState As Object)
            ' The lazy assignment means the callback field stays Nothing until the first
            ' GetTickets_ActiveAsync call, and it keeps that delegate for the life of the client
            ' object.
            If (Me.GetTickets_ActiveOperationCompleted Is Nothing) Then
                Me.GetTickets_ActiveOperationCompleted = AddressOf Me.OnGetTickets_ActiveOperationCompleted
            End If
            Me.InvokeAsync("GetTickets_Active", New Object(-1) {}, Me.GetTickets_ActiveOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTickets_ActiveOperationCompleted(ByVal arg As Object)
            ' The order of steps is check, cast, raise. Dropping the check would not fail, because
            ' RaiseEvent ignores an event with no handlers, but an args object would then be built
            ' for nothing.
            If (Not (Me.GetTickets_ActiveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTickets_ActiveCompleted(Me, New GetTickets_ActiveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTickets_CheckedOut", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTickets_CheckedOut() As ReturnValue
            ' The CheckedOut query follows the same path. An empty parameter array is sent and the
            ' reply is taken from element 0.
            Dim results() As Object = Me.Invoke("GetTickets_CheckedOut", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetTickets_CheckedOutAsync()
            Me.GetTickets_CheckedOutAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetTickets_CheckedOutAsync(ByVal userState As Object)
            ' The field is tested and assigned without locking. Two threads starting their first
            ' call together could each create a delegate, and both delegates would point at the
            ' same handler.
            If (Me.GetTickets_CheckedOutOperationCompleted Is Nothing) Then
                Me.GetTickets_CheckedOutOperationCompleted = AddressOf Me.OnGetTickets_CheckedOutOperationCompleted
            End If
            Me.InvokeAsync("GetTickets_CheckedOut", New Object(-1) {}, Me.GetTickets_CheckedOutOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTickets_CheckedOutOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTickets_CheckedOutCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The CheckedOut event receives the framework's results array wrapped in its own
                ' args type. The args type decides how the result is exposed to subscribers.
                RaiseEvent GetTickets_CheckedOutCompleted(Me, New GetTickets_CheckedOutCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAttachment", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAttachment(ByVal attachmentPath As String) As ReturnValue
            ' A one-element array carrying attachmentPath. The string is sent as-is, with no
            ' client-side check on its content or format.
            Dim results() As Object = Me.Invoke("GetAttachment", New Object() {attachmentPath})
            ' Like the ticket calls, the attachment lookup returns a ReturnValue, so any payload
            ' or status comes back in that wrapper rather than as raw file data typed here.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards to the two-argument overload with Nothing as the state and the same path, so
        ''' both overloads share one code path.
        ''' </summary>
        Public Overloads Sub GetAttachmentAsync(ByVal attachmentPath As String)
            Me.GetAttachmentAsync(attachmentPath, Nothing)
        End Sub
        
        Public Overloads Sub GetAttachmentAsync(ByVal attachmentPath As String, ByVal userState As Object)
            If (Me.GetAttachmentOperationCompleted Is Nothing) Then
                Me.GetAttachmentOperationCompleted = AddressOf Me.OnGetAttachmentOperationCompleted
            End If
            ' The path is packed into the argument array here, at call time. The value sent is
            ' whatever attachmentPath held when GetAttachmentAsync ran.
            Me.InvokeAsync("GetAttachment", New Object() {attachmentPath}, Me.GetAttachmentOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAttachmentOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAttachmentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds GetAttachmentCompletedEventArgs from the framework's completion data.
                ' Handlers of GetAttachmentCompleted receive this client as sender.
                RaiseEvent GetAttachmentCompleted(Me, New GetAttachmentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertAttachment", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertAttachment(ByVal psAttachmentData As stAttachments) As ReturnValue
            ' The stAttachments argument is serialized by XmlSerializer into the request body.
            ' Only the members that XmlSerializer writes reach the server.
            Dim results() As Object = Me.Invoke("InsertAttachment", New Object() {psAttachmentData})
            ' Unlike InsertMachine and InsertLocation, this insert returns a ReturnValue rather
            ' than the stored record. A caller needing the stored data must fetch it separately.
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub InsertAttachmentAsync(ByVal psAttachmentData As stAttachments)
            Me.InsertAttachmentAsync(psAttachmentData, Nothing)
        End Sub
        
        ''' <summary>
        ''' The argument object is captured in the array when the call starts. Changing
        ''' psAttachmentData after InvokeAsync returns is not guaranteed to affect what is sent.
        ''' </summary>
        Public Overloads Sub InsertAttachmentAsync(ByVal psAttachmentData As stAttachments, ByVal userState As Object)
            If (Me.InsertAttachmentOperationCompleted Is Nothing) Then
                Me.InsertAttachmentOperationCompleted = AddressOf Me.OnInsertAttachmentOperationCompleted
            End If
            Me.InvokeAsync("InsertAttachment", New Object() {psAttachmentData}, Me.InsertAttachmentOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertAttachmentOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertAttachmentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertAttachmentCompleted(Me, New InsertAttachmentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteAttachment", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteAttachment(ByVal AttachmentGUID As String) As ReturnValue
            ' The GUID travels as a plain string. Deleting with a malformed or unknown value is
            ' left to the server to reject, and its answer comes back in the ReturnValue.
            Dim results() As Object = Me.Invoke("DeleteAttachment", New Object() {AttachmentGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DeleteAttachmentAsync(ByVal AttachmentGUID As String)
            Me.DeleteAttachmentAsync(AttachmentGUID, Nothing)
        End Sub
        
        Public Overloads Sub DeleteAttachmentAsync(ByVal AttachmentGUID As String, ByVal userState As Object)
            If (Me.DeleteAttachmentOperationCompleted Is Nothing) Then
                Me.DeleteAttachmentOperationCompleted = AddressOf Me.OnDeleteAttachmentOperationCompleted
            End If
            ' The asynchronous delete gives no immediate confirmation. Success or failure is known
            ' only when DeleteAttachmentCompleted fires, so the caller must not assume the
            ' attachment is gone before then.
            Me.InvokeAsync("DeleteAttachment", New Object() {AttachmentGUID}, Me.DeleteAttachmentOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteAttachmentOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteAttachmentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteAttachmentCompleted(Me, New DeleteAttachmentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesFileExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesFileExist(ByVal FileName As String) As ReturnValue
            ' The existence check is done on the server side of the call. The reply is a
            ' ReturnValue and is not converted to a Boolean here.
            Dim results() As Object = Me.Invoke("DoesFileExist", New Object() {FileName})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub DoesFileExistAsync(ByVal FileName As String)
            Me.DoesFileExistAsync(FileName, Nothing)
        End Sub
        
        Public Overloads Sub DoesFileExistAsync(ByVal FileName As String, ByVal userState As Object)
            If (Me.DoesFileExistOperationCompleted Is Nothing) Then
                Me.DoesFileExistOperationCompleted = AddressOf Me.OnDoesFileExistOperationCompleted
            End If
            ' The FileName argument is sent in a one-element array under the DoesFileExist
            ' operation name. It must stay the only element, because the server expects one
            ' parameter.
            Me.InvokeAsync("DoesFileExist", New Object() {FileName}, Me.DoesFileExistOperationCompleted, userState)
        End Sub
        
        Private Sub OnDoesFileExistOperationCompleted(ByVal arg As Object)
            If (Not (Me.DoesFileExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A subscriber to DoesFileExistCompleted that ignores Error cannot tell "file
                ' missing" from "request failed".
                RaiseEvent DoesFileExistCompleted(Me, New DoesFileExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertMachine", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertMachine(ByVal psMachineData As stMachine) As stMachine
            ' The record is serialized out, and the server's reply is deserialized into a new
            ' stMachine. The returned object is a distinct instance from psMachineData, so values
            ' the server fills in appear only on the returned object.
            Dim results() As Object = Me.Invoke("InsertMachine", New Object() {psMachineData})
            ' Machine calls cast element 0 to stMachine instead of ReturnValue. A reply of another
            ' type makes CType throw at this point.
            Return CType(results(0),stMachine)
        End Function
        
        Public Overloads Sub InsertMachineAsync(ByVal psMachineData As stMachine)
            Me.InsertMachineAsync(psMachineData, Nothing)
        End Sub
        
        Public Overloads Sub InsertMachineAsync(ByVal psMachineData As stMachine, ByVal userState As Object)
            If (Me.InsertMachineOperationCompleted Is Nothing) Then
                Me.InsertMachineOperationCompleted = AddressOf Me.OnInsertMachineOperationCompleted
            End If
            ' Same serialization as the blocking InsertMachine. The updated record arrives later
            ' through InsertMachineCompleted rather than as a return value.
            Me.InvokeAsync("InsertMachine", New Object() {psMachineData}, Me.InsertMachineOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertMachineOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertMachineCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertMachineCompleted(Me, New InsertMachineCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateMachine", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateMachine(ByVal psMachineData As stMachine) As stMachine
            ' Sends the whole stMachine record, not a list of changed fields. Whatever the record
            ' holds when sent is what the server receives for the update.
            Dim results() As Object = Me.Invoke("UpdateMachine", New Object() {psMachineData})
            ' The server's version of the machine after the update comes back as a new stMachine.
            ' Callers that keep a local copy should replace it with this object.
            Return CType(results(0),stMachine)
        End Function
        
        Public Overloads Sub UpdateMachineAsync(ByVal psMachineData As stMachine)
            Me.UpdateMachineAsync(psMachineData, Nothing)
        End Sub
        
        Public Overloads Sub UpdateMachineAsync(ByVal psMachineData As stMachine, ByVal userState As Object)
            If (Me.UpdateMachineOperationCompleted Is Nothing) Then
                Me.UpdateMachineOperationCompleted = AddressOf Me.OnUpdateMachineOperationCompleted
            End If
            ' Each UpdateMachineAsync call queues an independent request. Two overlapping updates
            ' of the same machine are not ordered by this client.
            Me.InvokeAsync("UpdateMachine", New Object() {psMachineData}, Me.UpdateMachineOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateMachineOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateMachineCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateMachineCompleted(Me, New UpdateMachineCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMachineData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMachineData(ByVal psMachineGUID As String) As stMachine
            ' Takes the machine's identifier as a string and returns a full stMachine. The
            ' identifier's format is not checked before sending.
            Dim results() As Object = Me.Invoke("GetMachineData", New Object() {psMachineGUID})
            Return CType(results(0),stMachine)
        End Function
        
        Public Overloads Sub GetMachineDataAsync(ByVal psMachineGUID As String)
            Me.GetMachineDataAsync(psMachineGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetMachineDataAsync(ByVal psMachineGUID As String, ByVal userState As Object)
            If (Me.GetMachineDataOperationCompleted Is Nothing) Then
                Me.GetMachineDataOperationCompleted = AddressOf Me.OnGetMachineDataOperationCompleted
            End If
            ' The identifier is captured when the call starts, and the looked-up record is
            ' delivered through GetMachineDataCompleted.
            Me.InvokeAsync("GetMachineData", New Object() {psMachineGUID}, Me.GetMachineDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetMachineDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMachineDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMachineDataCompleted(Me, New GetMachineDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMachineListAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMachineListAll() As ReturnValue
            ' Parameterless list query. The whole list comes back in one ReturnValue, so the call
            ' blocks until all of it has been received.
            Dim results() As Object = Me.Invoke("GetMachineListAll", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetMachineListAllAsync()
            Me.GetMachineListAllAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetMachineListAllAsync(ByVal userState As Object)
            If (Me.GetMachineListAllOperationCompleted Is Nothing) Then
                Me.GetMachineListAllOperationCompleted = AddressOf Me.OnGetMachineListAllOperationCompleted
            End If
            ' Avoids blocking a UI thread for the whole list download. The result is read from
            ' GetMachineListAllCompletedEventArgs.
            Me.InvokeAsync("GetMachineListAll", New Object(-1) {}, Me.GetMachineListAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetMachineListAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMachineListAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMachineListAllCompleted(Me, New GetMachineListAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMachineListByCustMini", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMachineListByCustMini(ByVal psCustGUID As String) As ReturnValue
            ' Takes the same customer identifier as GetMachineListByCust but calls a separately
            ' named server operation. Which list comes back depends only on the operation name
            ' sent.
            Dim results() As Object = Me.Invoke("GetMachineListByCustMini", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetMachineListByCustMiniAsync(ByVal psCustGUID As String)
            Me.GetMachineListByCustMiniAsync(psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetMachineListByCustMiniAsync(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.GetMachineListByCustMiniOperationCompleted Is Nothing) Then
                Me.GetMachineListByCustMiniOperationCompleted = AddressOf Me.OnGetMachineListByCustMiniOperationCompleted
            End If
            ' The call is tied to the Mini operation through both the name string and the cached
            ' callback. Copying this block for a new operation means changing all three names
            ' together.
            Me.InvokeAsync("GetMachineListByCustMini", New Object() {psCustGUID}, Me.GetMachineListByCustMiniOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetMachineListByCustMiniOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMachineListByCustMiniCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMachineListByCustMiniCompleted(Me, New GetMachineListByCustMiniCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMachineListByCust", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMachineListByCust(ByVal psCustGUID As String) As ReturnValue
            ' Customer-filtered machine list. psCustGUID is the single element of the argument
            ' array, matching the server's one-parameter signature.
            Dim results() As Object = Me.Invoke("GetMachineListByCust", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub GetMachineListByCustAsync(ByVal psCustGUID As String)
            Me.GetMachineListByCustAsync(psCustGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetMachineListByCustAsync(ByVal psCustGUID As String, ByVal userState As Object)
            If (Me.GetMachineListByCustOperationCompleted Is Nothing) Then
                Me.GetMachineListByCustOperationCompleted = AddressOf Me.OnGetMachineListByCustOperationCompleted
            End If
            ' Uses its own callback field, separate from the Mini variant, so replies to the two
            ' customer queries raise different events.
            Me.InvokeAsync("GetMachineListByCust", New Object() {psCustGUID}, Me.GetMachineListByCustOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetMachineListByCustOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMachineListByCustCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMachineListByCustCompleted(Me, New GetMachineListByCustCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SearchMachineListBySerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SearchMachineListBySerial(ByVal psSerial As String) As ReturnValue
            ' The serial text is sent unchanged. Any matching rule, such as partial or exact
            ' matching, is decided by the server.
            Dim results() As Object = Me.Invoke("SearchMachineListBySerial", New Object() {psSerial})
            Return CType(results(0),ReturnValue)
        End Function
        
        Public Overloads Sub SearchMachineListBySerialAsync(ByVal psSerial As String)
            Me.SearchMachineListBySerialAsync(psSerial, Nothing)
        End Sub
        
        Public Overloads Sub SearchMachineListBySerialAsync(ByVal psSerial As String, ByVal userState As Object)
            If (Me.SearchMachineListBySerialOperationCompleted Is Nothing) Then
                Me.SearchMachineListBySerialOperationCompleted = AddressOf Me.OnSearchMachineListBySerialOperationCompleted
            End If
            ' Overlapping searches, such as one per keystroke, can complete in any order. A
            ' distinct userState lets the handler discard stale replies.
            Me.InvokeAsync("SearchMachineListBySerial", New Object() {psSerial}, Me.SearchMachineListBySerialOperationCompleted, userState)
        End Sub
        
        Private Sub OnSearchMachineListBySerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.SearchMachineListBySerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SearchMachineListBySerialCompleted(Me, New SearchMachineListBySerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLocationData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLocationData(ByVal primGUID As String) As stLocations
            ' Returns a typed stLocations record rather than a ReturnValue, so a missing location
            ' shows up in whatever the server deserializes into that type.
            Dim results() As Object = Me.Invoke("GetLocationData", New Object() {primGUID})
            Return CType(results(0),stLocations)
        End Function
        
        Public Overloads Sub GetLocationDataAsync(ByVal primGUID As String)
            Me.GetLocationDataAsync(primGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetLocationDataAsync(ByVal primGUID As String, ByVal userState As Object)
            If (Me.GetLocationDataOperationCompleted Is Nothing) Then
                Me.GetLocationDataOperationCompleted = AddressOf Me.OnGetLocationDataOperationCompleted
            End If
            ' The location lookup is started without waiting, and GetLocationDataCompleted
            ' delivers the record once the reply arrives.
            Me.InvokeAsync("GetLocationData", New Object() {primGUID}, Me.GetLocationDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLocationDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLocationDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLocationDataCompleted(Me, New GetLocationDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertLocation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertLocation(ByVal psLocation As stLocations) As stLocations
            ' The location record is sent and a new stLocations is returned from the reply,
            ' mirroring InsertMachine. Values the server assigns appear only on the returned
            ' object.
            Dim results() As Object = Me.Invoke("InsertLocation", New Object() {psLocation})
            Return CType(results(0),stLocations)
        End Function
        
        Public Overloads Sub InsertLocationAsync(ByVal psLocation As stLocations)
            Me.InsertLocationAsync(psLocation, Nothing)
        End Sub
        
        Public Overloads Sub InsertLocationAsync(ByVal psLocation As stLocations, ByVal userState As Object)
            If (Me.InsertLocationOperationCompleted Is Nothing) Then
                Me.InsertLocationOperationCompleted = AddressOf Me.OnInsertLocationOperationCompleted
            End If
            ' Registers OnInsertLocationOperationCompleted as the callback on first use and then
            ' starts the request. The stLocations value is captured in the argument array at this
            ' point.
            Me.InvokeAsync("InsertLocation", New Object() {psLocation}, Me.InsertLocationOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
