' Exposes project, task and check-in/check-out operations of a SOAP web service as client calls,
' built on the SoapHttpClientProtocol base class. Each operation comes as a blocking function that
' sends the request through Invoke and casts the first result, plus a pair of async overloads that
' start the same request through InvokeAsync. Each async start caches a completion delegate in a
' per-operation field the first time it runs. When the request finishes, the matching private
' handler turns the framework's InvokeCompletedEventArgs into an operation-specific event args
' object and raises the matching Completed event. Callers who want async results must therefore
' subscribe to the Completed event before or while the request runs, and may pass a userState to
' tell concurrent calls apart.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Convenience overload that starts the check-out with no userState, so the completion
        ''' event cannot tell this call apart from other pending CheckTicketOut calls started the
        ''' same way.
        ''' </summary>
        Public Overloads Sub CheckTicketOutAsync(ByVal TicketGUID As String, ByVal psCheckedOutBy As String)
            Me.CheckTicketOutAsync(TicketGUID, psCheckedOutBy, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts CheckTicketOut without blocking; the outcome, including any failure, arrives only
        ''' through the CheckTicketOutCompleted event, never as an exception from this call. A
        ''' non-null userState must not already belong to a pending call on this instance, or
        ''' InvokeAsync rejects it with an ArgumentException; the same value can also be passed to
        ''' CancelAsync to cancel just this request.
        ''' </summary>
        Public Overloads Sub CheckTicketOutAsync(ByVal TicketGUID As String, ByVal psCheckedOutBy As String, ByVal userState As Object)
            ' The completion delegate is created once per client instance and reused by every
            ' later call, rather than allocating a new delegate for each request.
            If (Me.CheckTicketOutOperationCompleted Is Nothing) Then
                Me.CheckTicketOutOperationCompleted = AddressOf Me.OnCheckTicketOutOperationCompleted
            End If
            ' The operation name must match the method that carries the SOAP attribute for this
            ' call, and the array order must follow that method's parameters, because the protocol
            ' maps arguments to request elements by position.
            Me.InvokeAsync("CheckTicketOut", New Object() {TicketGUID, psCheckedOutBy}, Me.CheckTicketOutOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback handed to InvokeAsync; the framework calls it once per finished,
        ''' failed or cancelled CheckTicketOut request, passing InvokeCompletedEventArgs boxed as
        ''' Object.
        ''' </summary>
        Private Sub OnCheckTicketOutOperationCompleted(ByVal arg As Object)
            ' CheckTicketOutCompletedEvent is the event's backing delegate; when nobody has
            ' subscribed, the handler returns without building event args, so the result is simply
            ' dropped.
            If (Not (Me.CheckTicketOutCompletedEvent) Is Nothing) Then
                ' The cast is valid because InvokeAsync always hands this callback an
                ' InvokeCompletedEventArgs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged, so subscribers
                ' must check Error and Cancelled before reading any result, and use UserState to
                ' match this event to the call that started it.
                RaiseEvent CheckTicketOutCompleted(Me, New CheckTicketOutCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Wrapped, literal document style: the single TicketGUID argument is sent as a child
        ''' element of a request element named after the operation, in the request namespace given
        ''' here, and the reply is read from the response namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckTicketIn", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckTicketIn(ByVal TicketGUID As String) As ReturnValue
            ' Blocks the calling thread until the service replies or the client Timeout expires; a
            ' SOAP fault surfaces as a SoapException and a transport failure as a WebException, so
            ' nothing is returned in those cases.
            Dim results() As Object = Me.Invoke("CheckTicketIn", New Object() {TicketGUID})
            ' results(0) holds the deserialized return element of the reply; the outcome of the
            ' check-in is reported only through this ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Same as the three-argument form with a null userState; several such calls may be
        ''' outstanding at once, since only non-null states must be unique.
        ''' </summary>
        Public Overloads Sub CheckTicketInAsync(ByVal TicketGUID As String)
            Me.CheckTicketInAsync(TicketGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking form of CheckTicketIn; the ReturnValue reaches callers only through the
        ''' CheckTicketInCompleted event raised by OnCheckTicketInOperationCompleted.
        ''' </summary>
        Public Overloads Sub CheckTicketInAsync(ByVal TicketGUID As String, ByVal userState As Object)
            If (Me.CheckTicketInOperationCompleted Is Nothing) Then
                Me.CheckTicketInOperationCompleted = AddressOf Me.OnCheckTicketInOperationCompleted
            End If
            ' The operation name and argument array must stay in step with the CheckTicketIn
            ' function above, which carries the SOAP attribute the request is built from.
            Me.InvokeAsync("CheckTicketIn", New Object() {TicketGUID}, Me.CheckTicketInOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once for each completed CheckTicketIn request; it forwards the raw Results array,
        ''' so reading the typed result when Error is set leads to an exception instead of a value.
        ''' </summary>
        Private Sub OnCheckTicketInOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckTicketInCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckTicketInCompleted(Me, New CheckTicketInCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The projectGUID string is sent as-is with no format check on the client; any rejection
        ''' of a bad or unknown identifier comes from the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectData(ByVal projectGUID As String) As stProjects
            ' Synchronous call; the caller's thread waits for the full reply before the stProjects
            ' value is built from it.
            Dim results() As Object = Me.Invoke("GetProjectData", New Object() {projectGUID})
            ' The first element of the reply array is the deserialized stProjects; the cast
            ' matches the declared return type so it only fails if the service reply maps to a
            ' different type.
            Return CType(results(0),stProjects)
        End Function
        
        ''' <summary>
        ''' Shorthand that passes Nothing as userState to the overload below.
        ''' </summary>
        Public Overloads Sub GetProjectDataAsync(ByVal projectGUID As String)
            Me.GetProjectDataAsync(projectGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts GetProjectData in the background; subscribe to GetProjectDataCompleted before
        ''' calling, since the event is raised only for handlers attached when the request
        ''' completes.
        ''' </summary>
        Public Overloads Sub GetProjectDataAsync(ByVal projectGUID As String, ByVal userState As Object)
            If (Me.GetProjectDataOperationCompleted Is Nothing) Then
                Me.GetProjectDataOperationCompleted = AddressOf Me.OnGetProjectDataOperationCompleted
            End If
            ' The single-element array mirrors the one parameter of GetProjectData, which
            ' InvokeAsync uses as its template for the request.
            Me.InvokeAsync("GetProjectData", New Object() {projectGUID}, Me.GetProjectDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the finished GetProjectData request in GetProjectDataCompletedEventArgs; when no
        ''' handler is attached, the reply is read by the framework but never delivered.
        ''' </summary>
        Private Sub OnGetProjectDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProjectDataCompleted(Me, New GetProjectDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a whole stProjects object, which the XML serializer writes as nested elements
        ''' under the wrapped request element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertProject(ByVal psProject As stProjects) As stProjects
            ' Every public serializable member of psProject goes into the request, so the reply is
            ' the only place where values assigned by the service appear.
            Dim results() As Object = Me.Invoke("InsertProject", New Object() {psProject})
            ' The returned stProjects is a separate object deserialized from the reply, not the
            ' psProject instance that was passed in, so callers should use the returned value
            ' afterwards.
            Return CType(results(0),stProjects)
        End Function
        
        ''' <summary>
        ''' Null-userState shortcut for InsertProjectAsync.
        ''' </summary>
        Public Overloads Sub InsertProjectAsync(ByVal psProject As stProjects)
            Me.InsertProjectAsync(psProject, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous insert; psProject is serialized when the request is sent, so changing it
        ''' before the request goes out may change what is sent.
        ''' </summary>
        Public Overloads Sub InsertProjectAsync(ByVal psProject As stProjects, ByVal userState As Object)
            If (Me.InsertProjectOperationCompleted Is Nothing) Then
                Me.InsertProjectOperationCompleted = AddressOf Me.OnInsertProjectOperationCompleted
            End If
            ' Operation name and argument order must match the InsertProject function's signature.
            Me.InvokeAsync("InsertProject", New Object() {psProject}, Me.InsertProjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises InsertProjectCompleted with the reply array, error and cancel flag from the
        ''' finished insert; without handlers it does nothing.
        ''' </summary>
        Private Sub OnInsertProjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertProjectCompleted(Me, New InsertProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Uses the same wrapped literal layout as InsertProject, so both operations send the
        ''' project in the same shape and differ only in the operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditProject(ByVal psProject As stProjects) As stProjects
            ' Blocks until the service answers; the edited project comes back in the reply rather
            ' than being changed in place.
            Dim results() As Object = Me.Invoke("EditProject", New Object() {psProject})
            ' The reply's first element is cast back to stProjects and is a new object, distinct
            ' from psProject.
            Return CType(results(0),stProjects)
        End Function
        
        ''' <summary>
        ''' Passes a null userState, which many concurrent edit calls may share.
        ''' </summary>
        Public Overloads Sub EditProjectAsync(ByVal psProject As stProjects)
            Me.EditProjectAsync(psProject, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking edit; failures such as SOAP faults are reported through the event args
        ''' Error property instead of being thrown here.
        ''' </summary>
        Public Overloads Sub EditProjectAsync(ByVal psProject As stProjects, ByVal userState As Object)
            If (Me.EditProjectOperationCompleted Is Nothing) Then
                Me.EditProjectOperationCompleted = AddressOf Me.OnEditProjectOperationCompleted
            End If
            ' Must name the attributed EditProject method so the protocol can find its parameter
            ' mapping.
            Me.InvokeAsync("EditProject", New Object() {psProject}, Me.EditProjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the framework completion into an EditProjectCompleted event; the event is raised
        ''' from this callback, not from EditProjectAsync itself.
        ''' </summary>
        Private Sub OnEditProjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.EditProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EditProjectCompleted(Me, New EditProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two parameters go out as two child elements of the request, the machine identifier
        ''' followed by the status filter.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectsByMachine", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectsByMachine(ByVal psMachineGUID As String, ByVal psStatus As ProjectStatus) As ReturnValue
            ' psStatus is a ProjectStatus enum; the XML serializer writes it by member name, so
            ' client and service must agree on the enum members.
            Dim results() As Object = Me.Invoke("GetProjectsByMachine", New Object() {psMachineGUID, psStatus})
            ' The list of matching projects comes back wrapped in a ReturnValue, not as a typed
            ' array.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards to the three-argument overload with a null userState.
        ''' </summary>
        Public Overloads Sub GetProjectsByMachineAsync(ByVal psMachineGUID As String, ByVal psStatus As ProjectStatus)
            Me.GetProjectsByMachineAsync(psMachineGUID, psStatus, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the machine-and-status query without blocking the caller.
        ''' </summary>
        Public Overloads Sub GetProjectsByMachineAsync(ByVal psMachineGUID As String, ByVal psStatus As ProjectStatus, ByVal userState As Object)
            If (Me.GetProjectsByMachineOperationCompleted Is Nothing) Then
                Me.GetProjectsByMachineOperationCompleted = AddressOf Me.OnGetProjectsByMachineOperationCompleted
            End If
            ' The array order must match the parameter order of GetProjectsByMachine: machine GUID
            ' at index 0, status at index 1.
            Me.InvokeAsync("GetProjectsByMachine", New Object() {psMachineGUID, psStatus}, Me.GetProjectsByMachineOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Delivers GetProjectsByMachine results through GetProjectsByMachineCompleted only when a
        ''' handler is attached.
        ''' </summary>
        Private Sub OnGetProjectsByMachineOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectsByMachineCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProjectsByMachineCompleted(Me, New GetProjectsByMachineCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same layout as GetProjectsByMachine, filtering by ticket identifier and ProjectStatus.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectsByTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectsByTicket(ByVal psTicketGUID As String, ByVal psStatus As ProjectStatus) As ReturnValue
            ' Identifier first, status second, as declared in this function's parameters.
            Dim results() As Object = Me.Invoke("GetProjectsByTicket", New Object() {psTicketGUID, psStatus})
            ' The result is a ReturnValue, so its content has to be read through that type's own
            ' members.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Null-userState shortcut.
        ''' </summary>
        Public Overloads Sub GetProjectsByTicketAsync(ByVal psTicketGUID As String, ByVal psStatus As ProjectStatus)
            Me.GetProjectsByTicketAsync(psTicketGUID, psStatus, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async ticket lookup; pass a distinct userState when several lookups run at once so each
        ''' completion event can be matched to its request.
        ''' </summary>
        Public Overloads Sub GetProjectsByTicketAsync(ByVal psTicketGUID As String, ByVal psStatus As ProjectStatus, ByVal userState As Object)
            If (Me.GetProjectsByTicketOperationCompleted Is Nothing) Then
                Me.GetProjectsByTicketOperationCompleted = AddressOf Me.OnGetProjectsByTicketOperationCompleted
            End If
            ' Operation name and argument order track the GetProjectsByTicket signature.
            Me.InvokeAsync("GetProjectsByTicket", New Object() {psTicketGUID, psStatus}, Me.GetProjectsByTicketOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProjectsByTicketCompleted once for each finished lookup, cancelled or failed
        ''' ones included.
        ''' </summary>
        Private Sub OnGetProjectsByTicketOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectsByTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProjectsByTicketCompleted(Me, New GetProjectsByTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Queries projects by creating user, with the same GUID-then-status request shape as the
        ''' other project lookups.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectsByUserCreated", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectsByUserCreated(ByVal psUserGUID As String, ByVal psStatus As ProjectStatus) As ReturnValue
            ' The user GUID string goes out unvalidated; an empty or unknown value is left for the
            ' service to handle.
            Dim results() As Object = Me.Invoke("GetProjectsByUserCreated", New Object() {psUserGUID, psStatus})
            ' First reply element cast to ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards with userState set to Nothing.
        ''' </summary>
        Public Overloads Sub GetProjectsByUserCreatedAsync(ByVal psUserGUID As String, ByVal psStatus As ProjectStatus)
            Me.GetProjectsByUserCreatedAsync(psUserGUID, psStatus, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the created-by query asynchronously; the result appears in
        ''' GetProjectsByUserCreatedCompleted.
        ''' </summary>
        Public Overloads Sub GetProjectsByUserCreatedAsync(ByVal psUserGUID As String, ByVal psStatus As ProjectStatus, ByVal userState As Object)
            If (Me.GetProjectsByUserCreatedOperationCompleted Is Nothing) Then
                Me.GetProjectsByUserCreatedOperationCompleted = AddressOf Me.OnGetProjectsByUserCreatedOperationCompleted
            End If
            ' Must match the parameter order of GetProjectsByUserCreated.
            Me.InvokeAsync("GetProjectsByUserCreated", New Object() {psUserGUID, psStatus}, Me.GetProjectsByUserCreatedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the framework completion for the created-by query in its event args type and
        ''' raises the event.
        ''' </summary>
        Private Sub OnGetProjectsByUserCreatedOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectsByUserCreatedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProjectsByUserCreatedCompleted(Me, New GetProjectsByUserCreatedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as GetProjectsByUserCreated but names a different operation, so the user GUID
        ''' is matched against assignment instead of creation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectsByUserAssigned", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectsByUserAssigned(ByVal psUserGUID As String, ByVal psStatus As ProjectStatus) As ReturnValue
            ' Blocks until the assigned-user query returns.
            Dim results() As Object = Me.Invoke("GetProjectsByUserAssigned", New Object() {psUserGUID, psStatus})
            ' Reply element 0 becomes the ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Null-userState shortcut for the assigned-user query.
        ''' </summary>
        Public Overloads Sub GetProjectsByUserAssignedAsync(ByVal psUserGUID As String, ByVal psStatus As ProjectStatus)
            Me.GetProjectsByUserAssignedAsync(psUserGUID, psStatus, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async form; its completion delegate field is filled in once and then reused.
        ''' </summary>
        Public Overloads Sub GetProjectsByUserAssignedAsync(ByVal psUserGUID As String, ByVal psStatus As ProjectStatus, ByVal userState As Object)
            If (Me.GetProjectsByUserAssignedOperationCompleted Is Nothing) Then
                Me.GetProjectsByUserAssignedOperationCompleted = AddressOf Me.OnGetProjectsByUserAssignedOperationCompleted
            End If
            ' Operation name and argument order must match GetProjectsByUserAssigned.
            Me.InvokeAsync("GetProjectsByUserAssigned", New Object() {psUserGUID, psStatus}, Me.GetProjectsByUserAssignedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProjectsByUserAssignedCompleted with the outcome of the finished request.
        ''' </summary>
        Private Sub OnGetProjectsByUserAssignedOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectsByUserAssignedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProjectsByUserAssignedCompleted(Me, New GetProjectsByUserAssignedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Task counterpart of GetProjectData: one task GUID in, one stTasks out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTaskData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTaskData(ByVal TaskGUID As String) As stTasks
            ' Synchronous fetch of a single task record.
            Dim results() As Object = Me.Invoke("GetTaskData", New Object() {TaskGUID})
            ' Casts the deserialized reply to stTasks.
            Return CType(results(0),stTasks)
        End Function
        
        ''' <summary>
        ''' Forwards with no userState.
        ''' </summary>
        Public Overloads Sub GetTaskDataAsync(ByVal TaskGUID As String)
            Me.GetTaskDataAsync(TaskGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async task fetch reported through GetTaskDataCompleted.
        ''' </summary>
        Public Overloads Sub GetTaskDataAsync(ByVal TaskGUID As String, ByVal userState As Object)
            If (Me.GetTaskDataOperationCompleted Is Nothing) Then
                Me.GetTaskDataOperationCompleted = AddressOf Me.OnGetTaskDataOperationCompleted
            End If
            ' Array mirrors the single TaskGUID parameter of GetTaskData.
            Me.InvokeAsync("GetTaskData", New Object() {TaskGUID}, Me.GetTaskDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Delivers the fetched task to GetTaskDataCompleted subscribers, if any.
        ''' </summary>
        Private Sub OnGetTaskDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTaskDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTaskDataCompleted(Me, New GetTaskDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a full stTasks object as the wrapped request body, just as InsertProject sends a
        ''' project.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertTask", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertTask(ByVal psTask As stTasks) As stTasks
            ' The whole psTask is serialized into the request.
            Dim results() As Object = Me.Invoke("InsertTask", New Object() {psTask})
            ' The returned stTasks is deserialized from the reply and is a separate object from
            ' psTask.
            Return CType(results(0),stTasks)
        End Function
        
        ''' <summary>
        ''' Null-userState shortcut for InsertTaskAsync.
        ''' </summary>
        Public Overloads Sub InsertTaskAsync(ByVal psTask As stTasks)
            Me.InsertTaskAsync(psTask, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous task insert; errors arrive through the event args, not as exceptions.
        ''' </summary>
        Public Overloads Sub InsertTaskAsync(ByVal psTask As stTasks, ByVal userState As Object)
            If (Me.InsertTaskOperationCompleted Is Nothing) Then
                Me.InsertTaskOperationCompleted = AddressOf Me.OnInsertTaskOperationCompleted
            End If
            ' Must stay aligned with the InsertTask signature.
            Me.InvokeAsync("InsertTask", New Object() {psTask}, Me.InsertTaskOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises InsertTaskCompleted once the insert finishes, fails or is cancelled.
        ''' </summary>
        Private Sub OnInsertTaskOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertTaskCompleted(Me, New InsertTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Edit counterpart of InsertTask with the same request layout.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditTask", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EditTask(ByVal psTask As stTasks) As stTasks
            ' Blocks until the edited task comes back.
            Dim results() As Object = Me.Invoke("EditTask", New Object() {psTask})
            ' Reply element 0 cast to stTasks; psTask itself is left unchanged.
            Return CType(results(0),stTasks)
        End Function
        
        ''' <summary>
        ''' Forwards with userState set to Nothing.
        ''' </summary>
        Public Overloads Sub EditTaskAsync(ByVal psTask As stTasks)
            Me.EditTaskAsync(psTask, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking task edit.
        ''' </summary>
        Public Overloads Sub EditTaskAsync(ByVal psTask As stTasks, ByVal userState As Object)
            If (Me.EditTaskOperationCompleted Is Nothing) Then
                Me.EditTaskOperationCompleted = AddressOf Me.OnEditTaskOperationCompleted
            End If
            ' Operation name and argument array must match EditTask.
            Me.InvokeAsync("EditTask", New Object() {psTask}, Me.EditTaskOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises EditTaskCompleted when subscribers exist.
        ''' </summary>
        Private Sub OnEditTaskOperationCompleted(ByVal arg As Object)
            If (Not (Me.EditTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EditTaskCompleted(Me, New EditTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only the task GUID; the outcome of the cancellation comes back as a ReturnValue
        ''' rather than a task record.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CancelTask", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CancelTask(ByVal psTaskGUID As String) As ReturnValue
            ' Blocking call; a SOAP fault from the service is thrown here as a SoapException.
            Dim results() As Object = Me.Invoke("CancelTask", New Object() {psTaskGUID})
            ' The ReturnValue in reply element 0 carries the service's answer to the cancellation.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Null-userState shortcut.
        ''' </summary>
        Public Overloads Sub CancelTaskAsync(ByVal psTaskGUID As String)
            Me.CancelTaskAsync(psTaskGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' This starts the service's CancelTask operation asynchronously; it is not the protocol's
        ''' CancelAsync, which only abandons a pending client request.
        ''' </summary>
        Public Overloads Sub CancelTaskAsync(ByVal psTaskGUID As String, ByVal userState As Object)
            If (Me.CancelTaskOperationCompleted Is Nothing) Then
                Me.CancelTaskOperationCompleted = AddressOf Me.OnCancelTaskOperationCompleted
            End If
            ' Single-argument array matching CancelTask.
            Me.InvokeAsync("CancelTask", New Object() {psTaskGUID}, Me.CancelTaskOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises CancelTaskCompleted after the service call finishes.
        ''' </summary>
        Private Sub OnCancelTaskOperationCompleted(ByVal arg As Object)
            If (Not (Me.CancelTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CancelTaskCompleted(Me, New CancelTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Task lookup by machine, filtered by TaskStatus instead of ProjectStatus.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksByMachine", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTasksByMachine(ByVal psMachineGUID As String, ByVal psStatus As TaskStatus) As ReturnValue
            ' Machine GUID at index 0 and status at index 1, as declared.
            Dim results() As Object = Me.Invoke("GetTasksByMachine", New Object() {psMachineGUID, psStatus})
            ' The matching tasks come back wrapped in a ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards with a null userState.
        ''' </summary>
        Public Overloads Sub GetTasksByMachineAsync(ByVal psMachineGUID As String, ByVal psStatus As TaskStatus)
            Me.GetTasksByMachineAsync(psMachineGUID, psStatus, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async machine task lookup reported through GetTasksByMachineCompleted.
        ''' </summary>
        Public Overloads Sub GetTasksByMachineAsync(ByVal psMachineGUID As String, ByVal psStatus As TaskStatus, ByVal userState As Object)
            If (Me.GetTasksByMachineOperationCompleted Is Nothing) Then
                Me.GetTasksByMachineOperationCompleted = AddressOf Me.OnGetTasksByMachineOperationCompleted
            End If
            ' Order must match GetTasksByMachine's parameters.
            Me.InvokeAsync("GetTasksByMachine", New Object() {psMachineGUID, psStatus}, Me.GetTasksByMachineOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps and raises the machine task lookup result when handlers exist.
        ''' </summary>
        Private Sub OnGetTasksByMachineOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTasksByMachineCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTasksByMachineCompleted(Me, New GetTasksByMachineCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Task lookup by customer GUID and TaskStatus.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksByCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTasksByCustomer(ByVal psCustGUID As String, ByVal psStatus As TaskStatus) As ReturnValue
            ' Customer GUID first, status second.
            Dim results() As Object = Me.Invoke("GetTasksByCustomer", New Object() {psCustGUID, psStatus})
            ' First reply element cast to ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Null-userState shortcut.
        ''' </summary>
        Public Overloads Sub GetTasksByCustomerAsync(ByVal psCustGUID As String, ByVal psStatus As TaskStatus)
            Me.GetTasksByCustomerAsync(psCustGUID, psStatus, Nothing)
        End Sub
        
        ''' <summary>
        ''' Async customer task lookup.
        ''' </summary>
        Public Overloads Sub GetTasksByCustomerAsync(ByVal psCustGUID As String, ByVal psStatus As TaskStatus, ByVal userState As Object)
            If (Me.GetTasksByCustomerOperationCompleted Is Nothing) Then
                Me.GetTasksByCustomerOperationCompleted = AddressOf Me.OnGetTasksByCustomerOperationCompleted
            End If
            ' Must match the GetTasksByCustomer signature.
            Me.InvokeAsync("GetTasksByCustomer", New Object() {psCustGUID, psStatus}, Me.GetTasksByCustomerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetTasksByCustomerCompleted with the lookup outcome.
        ''' </summary>
        Private Sub OnGetTasksByCustomerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTasksByCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTasksByCustomerCompleted(Me, New GetTasksByCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Task lookup by ticket GUID and TaskStatus, shaped like the other task lookups.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksByTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTasksByTicket(ByVal psTicketGUID As String, ByVal psStatus As TaskStatus) As ReturnValue
            ' Ticket GUID first, status second.
            Dim results() As Object = Me.Invoke("GetTasksByTicket", New Object() {psTicketGUID, psStatus})
            Return CType(results(0),ReturnValue)
        End Function
        
        ''' <summary>
        ''' Forwards with userState set to Nothing.
        ''' </summary>
        Public Overloads Sub GetTasksByTicketAsync(ByVal psTicketGUID As String, ByVal psStatus As TaskStatus)
            Me.GetTasksByTicketAsync(psTicketGUID, psStatus, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the ticket task lookup without blocking, using the
        ''' GetTasksByTicketOperationCompleted delegate as its completion callback.
        ''' </summary>
        Public Overloads Sub GetTasksByTicketAsync(ByVal psTicketGUID As String, ByVal psStatus As TaskStatus, ByVal userState As Object)
            If (Me.GetTasksByTicketOperationCompleted Is Nothing) Then
                Me.GetTasksByTicketOperationCompleted = AddressOf Me.OnGetTasksByTicketOperationCompleted
            End If
            ' Operation name and argument order must match GetTasksByTicket.
            Me.InvokeAsync("GetTasksByTicket", New Object() {psTicketGUID, psStatus}, Me.GetTasksByTicketOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
