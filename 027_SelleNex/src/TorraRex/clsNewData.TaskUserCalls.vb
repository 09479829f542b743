' Client calls to remote SOAP web methods for tasks, task-user links, departments and users, each
' offered as a blocking function and as an event-based asynchronous pair. The blocking form packs
' its arguments into an object array in declared order, passes it to the inherited Invoke, and
' casts the first returned element to the declared type. Each asynchronous pair funnels into the
' overload taking userState. That overload caches a callback delegate in a per-operation field and
' calls InvokeAsync. When the call ends, the callback wraps the InvokeCompletedEventArgs in
' operation-specific event args and raises the matching Completed event.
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
        ''' Completion callback for the ticket query. The framework passes it an
        ''' InvokeCompletedEventArgs typed as Object, because InvokeAsync takes a SendOrPostCallback
        ''' whose parameter is Object. Each On...OperationCompleted method in this class follows the
        ''' same three steps: test for subscribers, cast, raise.
        ''' </summary>
        Private Sub OnGetTasksByTicketOperationCompleted(ByVal arg As Object)
            ' GetTasksByTicketCompletedEvent is the hidden delegate field VB creates for the
            ' GetTasksByTicketCompleted event, and it is Nothing while no handler is attached. The
            ' test skips the cast and the event-args allocation when nobody listens. RaiseEvent
            ' with no handlers does nothing anyway, so dropping the test changes cost, not
            ' behaviour.
            If (Not (Me.GetTasksByTicketCompletedEvent) Is Nothing) Then
                ' The cast is needed because Results, Error, Cancelled and UserState exist only on
                ' InvokeCompletedEventArgs, and arg arrives as Object. With Option Strict Off, any
                ' other argument type would fail here at run time with InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is the same kind of object array that Invoke returns in the blocking
                ' form, so its element 0 is the service's return value. Error carries any
                ' exception from transport or a SOAP fault. Cancelled reflects a CancelAsync made
                ' with the matching userState. UserState is whatever the caller passed, so the
                ' handler can tell overlapping calls apart.
                RaiseEvent GetTasksByTicketCompleted(Me, New GetTasksByTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksByUserCreated", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetTasksByUserCreated](ByVal psUserGUID As String, ByVal psStatus As TaskStatus) As ReturnValue
            ' Invoke writes each array element as a child of the wrapped request element, names it
            ' after the matching parameter, sends the message and blocks until the reply arrives.
            ' Renaming psUserGUID or psStatus therefore changes the XML element names the service
            ' receives. Transport failures and SOAP faults surface here as thrown exceptions,
            ' never inside the returned ReturnValue.
            Dim results() As Object = Me.Invoke("GetTasksByUserCreated", New Object() {psUserGUID, psStatus})
            ' Element 0 of the results holds the deserialized return element. The cast assumes the
            ' reply maps to ReturnValue; any other runtime type raises InvalidCastException here
            ' rather than in the caller.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTasksByUserCreatedAsync(ByVal psUserGUID As String, ByVal psStatus As TaskStatus)
            ' Passes Nothing as userState. Completions of several concurrent calls made through
            ' this overload cannot be told apart by UserState in the Completed handler.
            Me.GetTasksByUserCreatedAsync(psUserGUID, psStatus, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTasksByUserCreatedAsync(ByVal psUserGUID As String, ByVal psStatus As TaskStatus, ByVal userState As Object)
            ' The callback delegate is created only on the first asynchronous call and kept in the
            ' field. Later calls reuse the same SendOrPostCallback instead of allocating one per
            ' request.
            If (Me.GetTasksByUserCreatedOperationCompleted Is Nothing) Then
                Me.GetTasksByUserCreatedOperationCompleted = AddressOf Me.OnGetTasksByUserCreatedOperationCompleted
            End If
            ' InvokeAsync returns at once and sends the request in the background. The framework
            ' later runs the cached callback through the AsyncOperation it created here. That
            ' operation posts to the SynchronizationContext current at this call, so in a UI
            ' program the Completed event is raised on the thread that started the call.
            Me.InvokeAsync("GetTasksByUserCreated", New Object() {psUserGUID, psStatus}, Me.GetTasksByUserCreatedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Same pattern as the other completion callbacks. Its typed event args get the raw Results
        ''' array, so the value is only interpreted inside GetTasksByUserCreatedCompletedEventArgs.
        ''' </summary>
        Private Sub OnGetTasksByUserCreatedOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTasksByUserCreatedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTasksByUserCreatedCompleted(Me, New GetTasksByUserCreatedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksByUserAssigned", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetTasksByUserAssigned](ByVal psUserGUID As String, ByVal psStatus As TaskListType) As ReturnValue
            ' psStatus is typed TaskListType here, unlike the TaskStatus of GetTasksByUserCreated
            ' despite the shared parameter name. The value placed in the array decides what the
            ' serializer writes for the second request element.
            Dim results() As Object = Me.Invoke("GetTasksByUserAssigned", New Object() {psUserGUID, psStatus})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTasksByUserAssignedAsync(ByVal psUserGUID As String, ByVal psStatus As TaskListType)
            ' Delegates to the three-argument overload with a Nothing userState, like every short
            ' asynchronous overload in this class.
            Me.GetTasksByUserAssignedAsync(psUserGUID, psStatus, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTasksByUserAssignedAsync(ByVal psUserGUID As String, ByVal psStatus As TaskListType, ByVal userState As Object)
            ' Each operation has its own delegate field. Starting GetTasksByUserAssigned
            ' asynchronously never reuses the callback of another operation, so each completion
            ' raises only its own event.
            If (Me.GetTasksByUserAssignedOperationCompleted Is Nothing) Then
                Me.GetTasksByUserAssignedOperationCompleted = AddressOf Me.OnGetTasksByUserAssignedOperationCompleted
            End If
            Me.InvokeAsync("GetTasksByUserAssigned", New Object() {psUserGUID, psStatus}, Me.GetTasksByUserAssignedOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTasksByUserAssignedOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTasksByUserAssignedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTasksByUserAssignedCompleted(Me, New GetTasksByUserAssignedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksByUserAssignedRemindToday", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetTasksByUserAssignedRemindToday](ByVal psUserGUID As String) As ReturnValue
            ' Only the user GUID is sent and no date travels in the request, so which tasks count
            ' as due today is decided entirely by the service.
            Dim results() As Object = Me.Invoke("GetTasksByUserAssignedRemindToday", New Object() {psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTasksByUserAssignedRemindTodayAsync(ByVal psUserGUID As String)
            Me.GetTasksByUserAssignedRemindTodayAsync(psUserGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTasksByUserAssignedRemindTodayAsync(ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.GetTasksByUserAssignedRemindTodayOperationCompleted Is Nothing) Then
                Me.GetTasksByUserAssignedRemindTodayOperationCompleted = AddressOf Me.OnGetTasksByUserAssignedRemindTodayOperationCompleted
            End If
            ' The array has one element, matching the blocking form. Element count and order must
            ' match the method's declared parameters, because Invoke maps elements to parameters
            ' by position.
            Me.InvokeAsync("GetTasksByUserAssignedRemindToday", New Object() {psUserGUID}, Me.GetTasksByUserAssignedRemindTodayOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTasksByUserAssignedRemindTodayOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTasksByUserAssignedRemindTodayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTasksByUserAssignedRemindTodayCompleted(Me, New GetTasksByUserAssignedRemindTodayCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GenerateUserAttachList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GenerateUserAttachList](ByVal psTask As stAttachUserList) As ReturnValue
            ' The whole stAttachUserList value is sent as a single parameter element. Its
            ' serializable members determine the request body, so changing that type changes what
            ' the service receives.
            Dim results() As Object = Me.Invoke("GenerateUserAttachList", New Object() {psTask})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GenerateUserAttachListAsync(ByVal psTask As stAttachUserList)
            ' Short overload; a Nothing userState still allows the call, but the handler's
            ' UserState will be Nothing.
            Me.GenerateUserAttachListAsync(psTask, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GenerateUserAttachListAsync(ByVal psTask As stAttachUserList, ByVal userState As Object)
            If (Me.GenerateUserAttachListOperationCompleted Is Nothing) Then
                Me.GenerateUserAttachListOperationCompleted = AddressOf Me.OnGenerateUserAttachListOperationCompleted
            End If
            ' The same psTask reference or value is queued for serialization. If a reference type
            ' is changed before the background send serializes it, the change may reach the
            ' request.
            Me.InvokeAsync("GenerateUserAttachList", New Object() {psTask}, Me.GenerateUserAttachListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGenerateUserAttachListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GenerateUserAttachListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GenerateUserAttachListCompleted(Me, New GenerateUserAttachListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserListAttachedToTask", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetUserListAttachedToTask](ByVal psTaskGUID As String) As ReturnValue
            ' A task GUID is the only argument. The returned ReturnValue is cast from element 0
            ' just like the user queries.
            Dim results() As Object = Me.Invoke("GetUserListAttachedToTask", New Object() {psTaskGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserListAttachedToTaskAsync(ByVal psTaskGUID As String)
            Me.GetUserListAttachedToTaskAsync(psTaskGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserListAttachedToTaskAsync(ByVal psTaskGUID As String, ByVal userState As Object)
            If (Me.GetUserListAttachedToTaskOperationCompleted Is Nothing) Then
                Me.GetUserListAttachedToTaskOperationCompleted = AddressOf Me.OnGetUserListAttachedToTaskOperationCompleted
            End If
            ' Asynchronous form of the attached-user lookup. Errors arrive through the Error
            ' property of the completion args, not as exceptions from this call.
            Me.InvokeAsync("GetUserListAttachedToTask", New Object() {psTaskGUID}, Me.GetUserListAttachedToTaskOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserListAttachedToTaskOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserListAttachedToTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserListAttachedToTaskCompleted(Me, New GetUserListAttachedToTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PostponeTask", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [PostponeTask](ByVal psTaskGUID As String, ByVal psUserGUID As String, ByVal psDate As Date) As ReturnValue
            ' Arguments go in the order task, user, date, matching the declared parameters. Date
            ' is a value type, so it is always sent; passing Nothing from VB yields Date's default
            ' value rather than an absent element.
            Dim results() As Object = Me.Invoke("PostponeTask", New Object() {psTaskGUID, psUserGUID, psDate})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PostponeTaskAsync(ByVal psTaskGUID As String, ByVal psUserGUID As String, ByVal psDate As Date)
            Me.PostponeTaskAsync(psTaskGUID, psUserGUID, psDate, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PostponeTaskAsync(ByVal psTaskGUID As String, ByVal psUserGUID As String, ByVal psDate As Date, ByVal userState As Object)
            If (Me.PostponeTaskOperationCompleted Is Nothing) Then
                Me.PostponeTaskOperationCompleted = AddressOf Me.OnPostponeTaskOperationCompleted
            End If
            ' The Date is boxed into the Object array when it is built, so later changes to the
            ' caller's variable do not affect this request.
            Me.InvokeAsync("PostponeTask", New Object() {psTaskGUID, psUserGUID, psDate}, Me.PostponeTaskOperationCompleted, userState)
        End Sub
        
        Private Sub OnPostponeTaskOperationCompleted(ByVal arg As Object)
            If (Not (Me.PostponeTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PostponeTaskCompleted(Me, New PostponeTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetXRefData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetXRefData](ByVal psUserGUID As String, ByVal psTaskGUID As String) As stTasksUserXref
            ' This operation returns stTasksUserXref directly instead of a ReturnValue. Its order
            ' is user then task, the reverse of IsUserAttachedToTask and DeleteAttachedUser; both
            ' are String, so a swap compiles without warning.
            Dim results() As Object = Me.Invoke("GetXRefData", New Object() {psUserGUID, psTaskGUID})
            ' A reply whose result does not match stTasksUserXref fails this cast with
            ' InvalidCastException.
            Return CType(results(0),stTasksUserXref)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetXRefDataAsync(ByVal psUserGUID As String, ByVal psTaskGUID As String)
            Me.GetXRefDataAsync(psUserGUID, psTaskGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetXRefDataAsync(ByVal psUserGUID As String, ByVal psTaskGUID As String, ByVal userState As Object)
            If (Me.GetXRefDataOperationCompleted Is Nothing) Then
                Me.GetXRefDataOperationCompleted = AddressOf Me.OnGetXRefDataOperationCompleted
            End If
            ' Keeps the user-then-task order of the blocking form; the completion args receive the
            ' stTasksUserXref in Results(0).
            Me.InvokeAsync("GetXRefData", New Object() {psUserGUID, psTaskGUID}, Me.GetXRefDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetXRefDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetXRefDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetXRefDataCompleted(Me, New GetXRefDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsUserAttachedToTask", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [IsUserAttachedToTask](ByVal psTaskGUID As String, ByVal psUserGUID As String) As ReturnValue
            ' Order here is task then user, the same as PostponeTask and DeleteAttachedUser.
            Dim results() As Object = Me.Invoke("IsUserAttachedToTask", New Object() {psTaskGUID, psUserGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsUserAttachedToTaskAsync(ByVal psTaskGUID As String, ByVal psUserGUID As String)
            Me.IsUserAttachedToTaskAsync(psTaskGUID, psUserGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsUserAttachedToTaskAsync(ByVal psTaskGUID As String, ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.IsUserAttachedToTaskOperationCompleted Is Nothing) Then
                Me.IsUserAttachedToTaskOperationCompleted = AddressOf Me.OnIsUserAttachedToTaskOperationCompleted
            End If
            Me.InvokeAsync("IsUserAttachedToTask", New Object() {psTaskGUID, psUserGUID}, Me.IsUserAttachedToTaskOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsUserAttachedToTaskOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsUserAttachedToTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsUserAttachedToTaskCompleted(Me, New IsUserAttachedToTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertTaskXREF", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [InsertTaskXREF](ByVal psProject As stTasksUserXref) As stTasksUserXref
            ' Sends one stTasksUserXref and returns another deserialized from the reply. Any
            ' values the service sets appear only in the returned object, not in psProject.
            Dim results() As Object = Me.Invoke("InsertTaskXREF", New Object() {psProject})
            Return CType(results(0),stTasksUserXref)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertTaskXREFAsync(ByVal psProject As stTasksUserXref)
            Me.InsertTaskXREFAsync(psProject, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertTaskXREFAsync(ByVal psProject As stTasksUserXref, ByVal userState As Object)
            If (Me.InsertTaskXREFOperationCompleted Is Nothing) Then
                Me.InsertTaskXREFOperationCompleted = AddressOf Me.OnInsertTaskXREFOperationCompleted
            End If
            ' The completion handler gets the service's record through
            ' InsertTaskXREFCompletedEventArgs, not through psProject.
            Me.InvokeAsync("InsertTaskXREF", New Object() {psProject}, Me.InsertTaskXREFOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertTaskXREFOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertTaskXREFCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertTaskXREFCompleted(Me, New InsertTaskXREFCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EditTaskXREF", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [EditTaskXREF](ByVal psProject As stTasksUserXref) As stTasksUserXref
            ' Same shape as InsertTaskXREF; only the operation name differs, so the service
            ' decides whether the record is inserted or updated.
            Dim results() As Object = Me.Invoke("EditTaskXREF", New Object() {psProject})
            Return CType(results(0),stTasksUserXref)
        End Function
        
        '''<remarks/>
        Public Overloads Sub EditTaskXREFAsync(ByVal psProject As stTasksUserXref)
            Me.EditTaskXREFAsync(psProject, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub EditTaskXREFAsync(ByVal psProject As stTasksUserXref, ByVal userState As Object)
            If (Me.EditTaskXREFOperationCompleted Is Nothing) Then
                Me.EditTaskXREFOperationCompleted = AddressOf Me.OnEditTaskXREFOperationCompleted
            End If
            ' Uses its own callback field, so an edit and an insert running at once raise separate
            ' Completed events.
            Me.InvokeAsync("EditTaskXREF", New Object() {psProject}, Me.EditTaskXREFOperationCompleted, userState)
        End Sub
        
        Private Sub OnEditTaskXREFOperationCompleted(ByVal arg As Object)
            If (Not (Me.EditTaskXREFCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent EditTaskXREFCompleted(Me, New EditTaskXREFCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTasksByUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetTasksByUser](ByVal psMachineGUID As String, ByVal psStatus As ProjectStatus) As ReturnValue
            ' The first argument is named psMachineGUID and the status is a ProjectStatus, unlike
            ' the user queries above. The request element is named after psMachineGUID, whatever
            ' value the caller supplies.
            Dim results() As Object = Me.Invoke("GetTasksByUser", New Object() {psMachineGUID, psStatus})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTasksByUserAsync(ByVal psMachineGUID As String, ByVal psStatus As ProjectStatus)
            Me.GetTasksByUserAsync(psMachineGUID, psStatus, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTasksByUserAsync(ByVal psMachineGUID As String, ByVal psStatus As ProjectStatus, ByVal userState As Object)
            If (Me.GetTasksByUserOperationCompleted Is Nothing) Then
                Me.GetTasksByUserOperationCompleted = AddressOf Me.OnGetTasksByUserOperationCompleted
            End If
            ' Same two-element array as the blocking form, in the same order.
            Me.InvokeAsync("GetTasksByUser", New Object() {psMachineGUID, psStatus}, Me.GetTasksByUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTasksByUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTasksByUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTasksByUserCompleted(Me, New GetTasksByUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteAttachedUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub [DeleteAttachedUser](ByVal psTaskGUID As String, ByVal psUserGUID As String)
            ' The web method returns no value, so the results array from Invoke is discarded.
            ' Failures still arrive as exceptions from this call.
            Me.Invoke("DeleteAttachedUser", New Object() {psTaskGUID, psUserGUID})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteAttachedUserAsync(ByVal psTaskGUID As String, ByVal psUserGUID As String)
            Me.DeleteAttachedUserAsync(psTaskGUID, psUserGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteAttachedUserAsync(ByVal psTaskGUID As String, ByVal psUserGUID As String, ByVal userState As Object)
            If (Me.DeleteAttachedUserOperationCompleted Is Nothing) Then
                Me.DeleteAttachedUserOperationCompleted = AddressOf Me.OnDeleteAttachedUserOperationCompleted
            End If
            ' Asynchronous removal; the completion carries no result value, only whether an error
            ' or cancellation occurred.
            Me.InvokeAsync("DeleteAttachedUser", New Object() {psTaskGUID, psUserGUID}, Me.DeleteAttachedUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteAttachedUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteAttachedUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Unlike the other callbacks, this one uses the plain AsyncCompletedEventArgs
                ' without Results. A handler can detect success only from Error being Nothing and
                ' Cancelled being False.
                RaiseEvent DeleteAttachedUserCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDepartments", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetDepartments]() As ReturnValue
            ' New Object(-1) {} has upper bound -1, so it holds zero elements. Invoke then writes
            ' an empty wrapped request element for this parameterless method.
            Dim results() As Object = Me.Invoke("GetDepartments", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDepartmentsAsync()
            Me.GetDepartmentsAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDepartmentsAsync(ByVal userState As Object)
            If (Me.GetDepartmentsOperationCompleted Is Nothing) Then
                Me.GetDepartmentsOperationCompleted = AddressOf Me.OnGetDepartmentsOperationCompleted
            End If
            ' Also sends the zero-element array, so the asynchronous request matches the blocking
            ' one.
            Me.InvokeAsync("GetDepartments", New Object(-1) {}, Me.GetDepartmentsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDepartmentsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDepartmentsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDepartmentsCompleted(Me, New GetDepartmentsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetUsers]() As ReturnValue
            ' Parameterless like GetDepartments. The reply's first element is cast to ReturnValue.
            Dim results() As Object = Me.Invoke("GetUsers", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUsersAsync()
            Me.GetUsersAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUsersAsync(ByVal userState As Object)
            If (Me.GetUsersOperationCompleted Is Nothing) Then
                Me.GetUsersOperationCompleted = AddressOf Me.OnGetUsersOperationCompleted
            End If
            Me.InvokeAsync("GetUsers", New Object(-1) {}, Me.GetUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUsersOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUsersCompleted(Me, New GetUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDeptUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [GetDeptUsers](ByVal psDeptGUID As String) As ReturnValue
            ' The department GUID is the only argument. It is sent under the element name
            ' psDeptGUID, so renaming the parameter changes the request.
            Dim results() As Object = Me.Invoke("GetDeptUsers", New Object() {psDeptGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDeptUsersAsync(ByVal psDeptGUID As String)
            Me.GetDeptUsersAsync(psDeptGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDeptUsersAsync(ByVal psDeptGUID As String, ByVal userState As Object)
            If (Me.GetDeptUsersOperationCompleted Is Nothing) Then
                Me.GetDeptUsersOperationCompleted = AddressOf Me.OnGetDeptUsersOperationCompleted
            End If
            ' Same single-element array as the blocking call. The result reaches handlers through
            ' GetDeptUsersCompletedEventArgs.
            Me.InvokeAsync("GetDeptUsers", New Object() {psDeptGUID}, Me.GetDeptUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDeptUsersOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDeptUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' If no handler is attached when the call finishes, the completion is dropped.
                ' Handlers must be subscribed before the reply arrives, ideally before calling
                ' GetDeptUsersAsync.
                RaiseEvent GetDeptUsersCompleted(Me, New GetDeptUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
