' Client-side calls for a SOAP web service's ticket operations, each offered as a blocking method
' and as a pair of event-based asynchronous overloads. A blocking call passes its arguments, in
' declaration order, to the inherited Invoke, which sends a wrapped, literal SOAP request and
' returns the response parts as an Object array. Element 0 of that array is then cast to the
' declared result type. An asynchronous call creates its per-operation callback delegate the first
' time, starts InvokeAsync with that delegate and the caller's userState, and returns at once.
' When the call finishes, the matching private completion handler wraps results, error,
' cancellation flag and userState in an operation-specific event-args object and raises the
' completed event, but only if a handler is attached at that moment.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Callback handed to InvokeAsync for the GetNextTicketNum operation; the protocol calls it
        ''' with an InvokeCompletedEventArgs once a response, a failure or a cancellation ends the
        ''' call.
        ''' </summary>
        Private Sub OnGetNextTicketNumOperationCompleted(ByVal arg As Object)
            ' GetNextTicketNumCompletedEvent is the backing delegate Visual Basic creates for the
            ' GetNextTicketNumCompleted event, so Nothing means no subscriber and the outcome is
            ' dropped, any error included.
            If (Not (Me.GetNextTicketNumCompletedEvent) Is Nothing) Then
                ' The callback parameter is typed Object, so an explicit cast is required; any
                ' other argument type would raise InvalidCastException here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied through unchanged, so a
                ' failed or cancelled call still raises the event and subscribers must check Error
                ' and Cancelled before reading a result.
                RaiseEvent GetNextTicketNumCompleted(Me, New GetNextTicketNumCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertTicketsNote", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertTicketsNote(ByVal ticketNoteGUID As String, ByVal ticketGUID As String, ByVal note As String, ByVal dateCreated As String, ByVal submitterGUID As String) As ReturnValue
            ' The five strings travel in declaration order, so swapping two of them still compiles
            ' but puts each value in the wrong SOAP element. dateCreated is sent as plain text,
            ' leaving its format to the caller. A fault returned by the service surfaces as a
            ' SoapException thrown from Invoke.
            Dim results() As Object = Me.Invoke("InsertTicketsNote", New Object() {ticketNoteGUID, ticketGUID, note, dateCreated, submitterGUID})
            ' Invoke hands back the response parts as an Object array; element 0 is the
            ' operation's return value, cast here to ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertTicketsNoteAsync(ByVal ticketNoteGUID As String, ByVal ticketGUID As String, ByVal note As String, ByVal dateCreated As String, ByVal submitterGUID As String)
            ' This overload passes Nothing as userState, so the completed event gets no token for
            ' telling concurrent InsertTicketsNote calls apart.
            Me.InsertTicketsNoteAsync(ticketNoteGUID, ticketGUID, note, dateCreated, submitterGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertTicketsNoteAsync(ByVal ticketNoteGUID As String, ByVal ticketGUID As String, ByVal note As String, ByVal dateCreated As String, ByVal submitterGUID As String, ByVal userState As Object)
            ' The callback delegate is created on the first asynchronous call and kept in this
            ' field, so later calls on the same proxy reuse one delegate instead of allocating a
            ' new one each time.
            If (Me.InsertTicketsNoteOperationCompleted Is Nothing) Then
                Me.InsertTicketsNoteOperationCompleted = AddressOf Me.OnInsertTicketsNoteOperationCompleted
            End If
            ' Starts the request and returns at once. The outcome later reaches
            ' OnInsertTicketsNoteOperationCompleted, and userState comes back untouched in the
            ' event args so the caller can match completions to requests.
            Me.InvokeAsync("InsertTicketsNote", New Object() {ticketNoteGUID, ticketGUID, note, dateCreated, submitterGUID}, Me.InsertTicketsNoteOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for InsertTicketsNote. It has the same shape as every other handler
        ''' here and differs only in the event it raises and the event-args type it builds.
        ''' </summary>
        Private Sub OnInsertTicketsNoteOperationCompleted(ByVal arg As Object)
            ' The subscriber check happens at completion time, not at call time, so a handler
            ' attached after the call starts but before the response arrives still receives the
            ' result.
            If (Not (Me.InsertTicketsNoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args receive the whole Results array, and the ReturnValue sits at
                ' index 0 exactly as in the blocking InsertTicketsNote.
                RaiseEvent InsertTicketsNoteCompleted(Me, New InsertTicketsNoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicketAncillData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicketAncillData() As ReturnValue
            ' New Object(-1) {} declares an upper bound of -1, which means zero elements, so the
            ' request carries only the wrapper element and no parameters.
            Dim results() As Object = Me.Invoke("GetTicketAncillData", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTicketAncillDataAsync()
            ' Forwards to the userState overload with Nothing; the empty argument array is built
            ' there, not here.
            Me.GetTicketAncillDataAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTicketAncillDataAsync(ByVal userState As Object)
            ' Lazy setup of the GetTicketAncillData callback. The field belongs to the proxy
            ' instance, so each new clsNewData does this once, on its first asynchronous call.
            If (Me.GetTicketAncillDataOperationCompleted Is Nothing) Then
                Me.GetTicketAncillDataOperationCompleted = AddressOf Me.OnGetTicketAncillDataOperationCompleted
            End If
            ' Passes a fresh empty argument array, the same as the parameterless blocking call, so
            ' both paths produce an identical request body.
            Me.InvokeAsync("GetTicketAncillData", New Object(-1) {}, Me.GetTicketAncillDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTicketAncillDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTicketAncillDataCompletedEvent) Is Nothing) Then
                ' Only the cast and the event-args construction run when a subscriber exists; with
                ' none attached, this handler returns without touching arg.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTicketAncillDataCompleted(Me, New GetTicketAncillDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertTicket(ByVal psTicketData As stTicketData) As ReturnValue
            ' The whole stTicketData value is one wrapped parameter, and XmlSerializer writes its
            ' public members as child elements of the request.
            Dim results() As Object = Me.Invoke("InsertTicket", New Object() {psTicketData})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub InsertTicketAsync(ByVal psTicketData As stTicketData)
            ' InsertTicket without userState; every call made through this overload reports
            ' Nothing as its UserState.
            Me.InsertTicketAsync(psTicketData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertTicketAsync(ByVal psTicketData As stTicketData, ByVal userState As Object)
            ' Same lazy-delegate rule as the other operations: the delegate is built once and then
            ' reused for every InsertTicketAsync on this proxy.
            If (Me.InsertTicketOperationCompleted Is Nothing) Then
                Me.InsertTicketOperationCompleted = AddressOf Me.OnInsertTicketOperationCompleted
            End If
            ' Uses the same one-element argument array as InsertTicket, so the service binds the
            ' parameter the same way on both paths.
            Me.InvokeAsync("InsertTicket", New Object() {psTicketData}, Me.InsertTicketOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertTicketOperationCompleted(ByVal arg As Object)
            ' With no handler on InsertTicketCompleted, the asynchronous result, and any Error it
            ' carries, goes unseen.
            If (Not (Me.InsertTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' InsertTicketCompletedEventArgs is built from the raw Results array; the
                ' ReturnValue it exposes is element 0 of that array.
                RaiseEvent InsertTicketCompleted(Me, New InsertTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateTicket(ByVal psTicketData As stTicketData) As ReturnValue
            ' UpdateTicket sends the same stTicketData shape as InsertTicket. Only the operation
            ' name and SOAP action differ, and the name string must match this method's name,
            ' because Invoke looks up the method's SOAP metadata by that name.
            Dim results() As Object = Me.Invoke("UpdateTicket", New Object() {psTicketData})
            ' The cast at index 0 follows the same rule as the other ReturnValue calls.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateTicketAsync(ByVal psTicketData As stTicketData)
            ' Delegates to the two-argument overload with a Nothing userState.
            Me.UpdateTicketAsync(psTicketData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateTicketAsync(ByVal psTicketData As stTicketData, ByVal userState As Object)
            ' The UpdateTicket callback field starts as Nothing and is filled on first use.
            If (Me.UpdateTicketOperationCompleted Is Nothing) Then
                Me.UpdateTicketOperationCompleted = AddressOf Me.OnUpdateTicketOperationCompleted
            End If
            ' The argument array must keep the same single-element shape as the blocking
            ' UpdateTicket, or the request would not match the method's declared parameters.
            Me.InvokeAsync("UpdateTicket", New Object() {psTicketData}, Me.UpdateTicketOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateTicketOperationCompleted(ByVal arg As Object)
            ' Skips building UpdateTicketCompletedEventArgs when nobody listens to
            ' UpdateTicketCompleted.
            If (Not (Me.UpdateTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error from a transport or SOAP failure rides in the event args here instead of
                ' being thrown as it would be by UpdateTicket.
                RaiseEvent UpdateTicketCompleted(Me, New UpdateTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicket(ByVal psTicketGUID As String) As stTicketData
            ' GetTicket returns an stTicketData rather than a ReturnValue, so element 0 is cast to
            ' that type; GetTicketSingleTicket returns a DataSet instead for the same kind of GUID
            ' input.
            Dim results() As Object = Me.Invoke("GetTicket", New Object() {psTicketGUID})
            Return CType(results(0),stTicketData)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTicketAsync(ByVal psTicketGUID As String)
            ' Forwards psTicketGUID unchanged with a Nothing userState.
            Me.GetTicketAsync(psTicketGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTicketAsync(ByVal psTicketGUID As String, ByVal userState As Object)
            ' The GetTicket callback delegate is created once per proxy and reused afterwards.
            If (Me.GetTicketOperationCompleted Is Nothing) Then
                Me.GetTicketOperationCompleted = AddressOf Me.OnGetTicketOperationCompleted
            End If
            ' One-element argument array holding psTicketGUID, the same as the blocking GetTicket.
            Me.InvokeAsync("GetTicket", New Object() {psTicketGUID}, Me.GetTicketOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTicketOperationCompleted(ByVal arg As Object)
            ' The check reads the event's backing delegate, so removing the last handler before
            ' the response arrives suppresses the event.
            If (Not (Me.GetTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers read the stTicketData from these event args; Error and Cancelled
                ' must be checked first.
                RaiseEvent GetTicketCompleted(Me, New GetTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicketNotes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicketNotes(ByVal psTicketGUID As String) As ReturnValue
            ' GetTicketNotes takes the ticket GUID and returns a ReturnValue, unlike GetTicket,
            ' which returns an stTicketData for the same input.
            Dim results() As Object = Me.Invoke("GetTicketNotes", New Object() {psTicketGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTicketNotesAsync(ByVal psTicketGUID As String)
            ' Same forwarding pattern, with Nothing as userState.
            Me.GetTicketNotesAsync(psTicketGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTicketNotesAsync(ByVal psTicketGUID As String, ByVal userState As Object)
            ' The delegate for GetTicketNotes is created lazily in its own field, separate from
            ' the GetTicket field, so the two operations never share a callback.
            If (Me.GetTicketNotesOperationCompleted Is Nothing) Then
                Me.GetTicketNotesOperationCompleted = AddressOf Me.OnGetTicketNotesOperationCompleted
            End If
            ' Returns immediately; the notes arrive only through GetTicketNotesCompleted.
            Me.InvokeAsync("GetTicketNotes", New Object() {psTicketGUID}, Me.GetTicketNotesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTicketNotesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTicketNotesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' GetTicketNotesCompletedEventArgs wraps the raw Results array, whose element 0 is
                ' the ReturnValue.
                RaiseEvent GetTicketNotesCompleted(Me, New GetTicketNotesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTickets_PerUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTickets_PerUser(ByVal UserGUID As String) As System.Data.DataSet
            ' The result is a DataSet read back from the response XML, tables and schema included,
            ' rather than a ReturnValue.
            Dim results() As Object = Me.Invoke("GetTickets_PerUser", New Object() {UserGUID})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTickets_PerUserAsync(ByVal UserGUID As String)
            ' Passes UserGUID through with a Nothing userState.
            Me.GetTickets_PerUserAsync(UserGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTickets_PerUserAsync(ByVal UserGUID As String, ByVal userState As Object)
            ' GetTickets_PerUser gets its own callback field, filled on the first asynchronous
            ' call.
            If (Me.GetTickets_PerUserOperationCompleted Is Nothing) Then
                Me.GetTickets_PerUserOperationCompleted = AddressOf Me.OnGetTickets_PerUserOperationCompleted
            End If
            ' The argument array holds only UserGUID, matching the blocking call's single
            ' parameter.
            Me.InvokeAsync("GetTickets_PerUser", New Object() {UserGUID}, Me.GetTickets_PerUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTickets_PerUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTickets_PerUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers to GetTickets_PerUserCompleted receive the DataSet through these
                ' event args.
                RaiseEvent GetTickets_PerUserCompleted(Me, New GetTickets_PerUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTickets_PerUser_v2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTickets_PerUser_v2(ByVal UserGUID As String) As System.Data.DataSet
            ' Same argument and return types as GetTickets_PerUser; the two differ only in the
            ' server operation they name, so changing either name string redirects the call.
            Dim results() As Object = Me.Invoke("GetTickets_PerUser_v2", New Object() {UserGUID})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTickets_PerUser_v2Async(ByVal UserGUID As String)
            ' Forwards to the userState overload with Nothing.
            Me.GetTickets_PerUser_v2Async(UserGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTickets_PerUser_v2Async(ByVal UserGUID As String, ByVal userState As Object)
            ' Lazy delegate setup for the v2 operation, in a field separate from the one for
            ' GetTickets_PerUser.
            If (Me.GetTickets_PerUser_v2OperationCompleted Is Nothing) Then
                Me.GetTickets_PerUser_v2OperationCompleted = AddressOf Me.OnGetTickets_PerUser_v2OperationCompleted
            End If
            ' Sends UserGUID as the only argument of GetTickets_PerUser_v2.
            Me.InvokeAsync("GetTickets_PerUser_v2", New Object() {UserGUID}, Me.GetTickets_PerUser_v2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTickets_PerUser_v2OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTickets_PerUser_v2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetTickets_PerUser_v2Completed, not GetTickets_PerUserCompleted, so
                ' handlers for one operation never see results of the other.
                RaiseEvent GetTickets_PerUser_v2Completed(Me, New GetTickets_PerUser_v2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicketsCompanyContains", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicketsCompanyContains(ByVal psCompany As String) As System.Data.DataSet
            ' psCompany is sent as given; any matching rule applied to it happens on the service
            ' side.
            Dim results() As Object = Me.Invoke("GetTicketsCompanyContains", New Object() {psCompany})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTicketsCompanyContainsAsync(ByVal psCompany As String)
            ' Nothing is passed as userState.
            Me.GetTicketsCompanyContainsAsync(psCompany, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTicketsCompanyContainsAsync(ByVal psCompany As String, ByVal userState As Object)
            ' GetTicketsCompanyContains callback field, set on first use.
            If (Me.GetTicketsCompanyContainsOperationCompleted Is Nothing) Then
                Me.GetTicketsCompanyContainsOperationCompleted = AddressOf Me.OnGetTicketsCompanyContainsOperationCompleted
            End If
            ' One-element argument array holding psCompany.
            Me.InvokeAsync("GetTicketsCompanyContains", New Object() {psCompany}, Me.GetTicketsCompanyContainsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTicketsCompanyContainsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTicketsCompanyContainsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet result reaches subscribers through
                ' GetTicketsCompanyContainsCompletedEventArgs.
                RaiseEvent GetTicketsCompanyContainsCompleted(Me, New GetTicketsCompanyContainsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicketsMachineDown", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicketsMachineDown() As ReturnValue
            ' Parameterless, like GetTicketAncillData: an empty argument array and a ReturnValue
            ' at index 0.
            Dim results() As Object = Me.Invoke("GetTicketsMachineDown", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTicketsMachineDownAsync()
            ' Forwards with Nothing as userState.
            Me.GetTicketsMachineDownAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTicketsMachineDownAsync(ByVal userState As Object)
            ' GetTicketsMachineDown callback delegate, created once per proxy.
            If (Me.GetTicketsMachineDownOperationCompleted Is Nothing) Then
                Me.GetTicketsMachineDownOperationCompleted = AddressOf Me.OnGetTicketsMachineDownOperationCompleted
            End If
            ' A fresh zero-element array is built on every call, the same as in the blocking
            ' method.
            Me.InvokeAsync("GetTicketsMachineDown", New Object(-1) {}, Me.GetTicketsMachineDownOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTicketsMachineDownOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTicketsMachineDownCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTicketsMachineDownCompleted(Me, New GetTicketsMachineDownCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateTicketCustGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateTicketCustGUID(ByVal psMachineGUID As String, ByVal psTicketGUID As String) As ReturnValue
            ' psMachineGUID goes first and psTicketGUID second. Both are strings, so swapping them
            ' compiles but sends each GUID to the other's element.
            Dim results() As Object = Me.Invoke("UpdateTicketCustGUID", New Object() {psMachineGUID, psTicketGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateTicketCustGUIDAsync(ByVal psMachineGUID As String, ByVal psTicketGUID As String)
            ' Passes both GUIDs through in the same order, plus a Nothing userState.
            Me.UpdateTicketCustGUIDAsync(psMachineGUID, psTicketGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateTicketCustGUIDAsync(ByVal psMachineGUID As String, ByVal psTicketGUID As String, ByVal userState As Object)
            ' UpdateTicketCustGUID callback field, filled on the first asynchronous call.
            If (Me.UpdateTicketCustGUIDOperationCompleted Is Nothing) Then
                Me.UpdateTicketCustGUIDOperationCompleted = AddressOf Me.OnUpdateTicketCustGUIDOperationCompleted
            End If
            ' The argument order must mirror the blocking UpdateTicketCustGUID exactly.
            Me.InvokeAsync("UpdateTicketCustGUID", New Object() {psMachineGUID, psTicketGUID}, Me.UpdateTicketCustGUIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateTicketCustGUIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateTicketCustGUIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises UpdateTicketCustGUIDCompleted carrying the ReturnValue, error and
                ' userState.
                RaiseEvent UpdateTicketCustGUIDCompleted(Me, New UpdateTicketCustGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FixTicketCustGUID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FixTicketCustGUID() As ReturnValue
            ' No inputs are sent: the zero-element array means the request names only the
            ' operation.
            Dim results() As Object = Me.Invoke("FixTicketCustGUID", New Object(-1) {})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub FixTicketCustGUIDAsync()
            ' Forwards with Nothing as userState.
            Me.FixTicketCustGUIDAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub FixTicketCustGUIDAsync(ByVal userState As Object)
            ' FixTicketCustGUID callback delegate, created lazily and reused.
            If (Me.FixTicketCustGUIDOperationCompleted Is Nothing) Then
                Me.FixTicketCustGUIDOperationCompleted = AddressOf Me.OnFixTicketCustGUIDOperationCompleted
            End If
            ' Starts FixTicketCustGUID with an empty argument array and returns without waiting.
            Me.InvokeAsync("FixTicketCustGUID", New Object(-1) {}, Me.FixTicketCustGUIDOperationCompleted, userState)
        End Sub
        
        Private Sub OnFixTicketCustGUIDOperationCompleted(ByVal arg As Object)
            If (Not (Me.FixTicketCustGUIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled reach FixTicketCustGUIDCompleted handlers unchanged.
                RaiseEvent FixTicketCustGUIDCompleted(Me, New FixTicketCustGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicketsByCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicketsByCustomer(ByVal psCustGUID As String) As ReturnValue
            ' Sends the single psCustGUID and casts element 0 of the response to ReturnValue.
            Dim results() As Object = Me.Invoke("GetTicketsByCustomer", New Object() {psCustGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTicketsByCustomerAsync(ByVal psCustGUID As String)
            ' Forwards psCustGUID with a Nothing userState.
            Me.GetTicketsByCustomerAsync(psCustGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTicketsByCustomerAsync(ByVal psCustGUID As String, ByVal userState As Object)
            ' GetTicketsByCustomer callback field, set on first use.
            If (Me.GetTicketsByCustomerOperationCompleted Is Nothing) Then
                Me.GetTicketsByCustomerOperationCompleted = AddressOf Me.OnGetTicketsByCustomerOperationCompleted
            End If
            ' One-element argument array holding psCustGUID, the same as the blocking call.
            Me.InvokeAsync("GetTicketsByCustomer", New Object() {psCustGUID}, Me.GetTicketsByCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTicketsByCustomerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTicketsByCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results reach subscribers through GetTicketsByCustomerCompletedEventArgs.
                RaiseEvent GetTicketsByCustomerCompleted(Me, New GetTicketsByCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTicketSingleTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTicketSingleTicket(ByVal TicketGUID As String) As System.Data.DataSet
            ' Returns a DataSet for one ticket GUID, unlike GetTicket, which returns an
            ' stTicketData.
            Dim results() As Object = Me.Invoke("GetTicketSingleTicket", New Object() {TicketGUID})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTicketSingleTicketAsync(ByVal TicketGUID As String)
            ' Forwards TicketGUID with Nothing as userState.
            Me.GetTicketSingleTicketAsync(TicketGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTicketSingleTicketAsync(ByVal TicketGUID As String, ByVal userState As Object)
            ' GetTicketSingleTicket callback field, filled on first use.
            If (Me.GetTicketSingleTicketOperationCompleted Is Nothing) Then
                Me.GetTicketSingleTicketOperationCompleted = AddressOf Me.OnGetTicketSingleTicketOperationCompleted
            End If
            ' Sends TicketGUID as the only argument.
            Me.InvokeAsync("GetTicketSingleTicket", New Object() {TicketGUID}, Me.GetTicketSingleTicketOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTicketSingleTicketOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTicketSingleTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers get the DataSet result through these event args.
                RaiseEvent GetTicketSingleTicketCompleted(Me, New GetTicketSingleTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsTicketCheckedOut", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsTicketCheckedOut(ByVal TicketGUID As String) As ReturnValue
            ' IsTicketCheckedOut returns a ReturnValue rather than a Boolean, so the checked-out
            ' answer has to be read from that object.
            Dim results() As Object = Me.Invoke("IsTicketCheckedOut", New Object() {TicketGUID})
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsTicketCheckedOutAsync(ByVal TicketGUID As String)
            ' Forwards TicketGUID with a Nothing userState.
            Me.IsTicketCheckedOutAsync(TicketGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsTicketCheckedOutAsync(ByVal TicketGUID As String, ByVal userState As Object)
            ' IsTicketCheckedOut callback delegate, created once per proxy.
            If (Me.IsTicketCheckedOutOperationCompleted Is Nothing) Then
                Me.IsTicketCheckedOutOperationCompleted = AddressOf Me.OnIsTicketCheckedOutOperationCompleted
            End If
            ' Returns immediately; the answer arrives only via IsTicketCheckedOutCompleted.
            Me.InvokeAsync("IsTicketCheckedOut", New Object() {TicketGUID}, Me.IsTicketCheckedOutOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsTicketCheckedOutOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsTicketCheckedOutCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises IsTicketCheckedOutCompleted with the raw results, error flag,
                ' cancellation flag and userState.
                RaiseEvent IsTicketCheckedOutCompleted(Me, New IsTicketCheckedOutCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckTicketOut", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckTicketOut(ByVal TicketGUID As String, ByVal psCheckedOutBy As String) As ReturnValue
            ' Sends TicketGUID and psCheckedOutBy as two elements in that order, blocking until
            ' the service replies or Invoke throws.
            Dim results() As Object = Me.Invoke("CheckTicketOut", New Object() {TicketGUID, psCheckedOutBy})
            ' Element 0 of the response is the operation's ReturnValue.
            Return CType(results(0),ReturnValue)
        End Function
        
    End Class
    
End Namespace
