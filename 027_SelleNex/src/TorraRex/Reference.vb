' Calls a SOAP web service from the client side and defines the records it sends and receives.
' clsNewData inherits SoapHttpClientProtocol, and each remote operation has three parts: a
' blocking function that passes the operation name and an argument array to Invoke and casts the
' first result; two Async overloads that start the same call through InvokeAsync; and a private
' On...OperationCompleted handler that turns the finished call into a typed Completed event. The
' classes after clsNewData hold no logic. XmlSerializer fills them from the SOAP body or writes
' them into it, property by property. ReturnValue serves as the shared reply envelope. Option
' Strict Off allows implicit narrowing conversions and late binding anywhere in this file.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each ...OperationCompleted field caches the SendOrPostCallback for one operation. It
        ''' starts as Nothing and is set the first time that operation's Async overload runs, so
        ''' later calls reuse one delegate instead of allocating another. The base class calls this
        ''' delegate when the asynchronous request ends. It passes an InvokeCompletedEventArgs that
        ''' holds the results, any error, the cancelled flag and the caller's userState.
        ''' </summary>
        Private GetUserFirstLastNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Used only by GetUserShortAsync and OnGetUserShortOperationCompleted. Each of the other
        ''' cached callbacks below is likewise paired with exactly one operation.
        ''' </summary>
        Private GetUserShortOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRptTicketDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAttachmentsByTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomerGUIDfromMachineOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This callback serves the one shown operation that takes no arguments besides userState.
        ''' </summary>
        Private DeleteOrphanedAttachmentsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Backs LoginAsync, the one shown operation that sends two arguments and receives an
        ''' stUsers instead of a ReturnValue.
        ''' </summary>
        Private LoginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private KeywordSearchOperationCompleted As System.Threading.SendOrPostCallback
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserFirstLastName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserFirstLastName(ByVal psUserGUID As String) As ReturnValue
            ' Invoke reads this method's SoapDocumentMethod attribute to build a wrapped, literal
            ' request with psUserGUID as its only child element. It blocks until the reply arrives
            ' and returns the deserialized outputs as an array whose element 0 is the return
            ' value. A SOAP fault or transport failure surfaces as an exception thrown from
            ' Invoke, not as a ReturnValue with ReturnStatus False.
            Dim results() As Object = Me.Invoke("GetUserFirstLastName", New Object() {psUserGUID})
            ' If the reply has no result element, results(0) is Nothing and CType passes Nothing
            ' through. Callers should therefore test for Nothing before reading ReturnStatus or
            ' the other fields.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserFirstLastNameAsync(ByVal psUserGUID As String)
            ' Delegates to the two-argument overload with Nothing as userState. Calls started this
            ' way all report Nothing in the Completed event's UserState, so a handler cannot tell
            ' them apart by state.
            Me.GetUserFirstLastNameAsync(psUserGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserFirstLastNameAsync(ByVal psUserGUID As String, ByVal userState As Object)
            ' The delegate is created lazily here rather than in a constructor. The first
            ' asynchronous call builds it, and every later call finds the field already set.
            If (Me.GetUserFirstLastNameOperationCompleted Is Nothing) Then
                Me.GetUserFirstLastNameOperationCompleted = AddressOf Me.OnGetUserFirstLastNameOperationCompleted
            End If
            ' InvokeAsync returns at once. The base class sends the request in the background and,
            ' when it ends, runs the cached callback through the synchronization context captured
            ' at this point. In a Windows Forms or WPF caller, that means the event fires on the
            ' calling UI thread. userState comes back unchanged in the event args and is the key
            ' that CancelAsync accepts.
            Me.InvokeAsync("GetUserFirstLastName", New Object() {psUserGUID}, Me.GetUserFirstLastNameOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per asynchronous call, whether the call succeeded, failed or was cancelled.
        ''' All three outcomes arrive packed in arg.
        ''' </summary>
        Private Sub OnGetUserFirstLastNameOperationCompleted(ByVal arg As Object)
            ' GetUserFirstLastNameCompletedEvent is the hidden delegate field that Visual Basic
            ' creates for the GetUserFirstLastNameCompleted event. It is Nothing while no handler
            ' is attached, and in that case the result and any error of the call are discarded
            ' without notice. Attach the handler before calling the Async overload.
            If (Not (Me.GetUserFirstLastNameCompletedEvent) Is Nothing) Then
                ' The cast cannot fail here, because the base class always hands this callback an
                ' InvokeCompletedEventArgs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The four values are copied straight into the operation-specific args. A handler
                ' should check Error, which is set when the call threw, for example on a SOAP
                ' fault, and check Cancelled before using anything built from Results.
                RaiseEvent GetUserFirstLastNameCompleted(Me, New GetUserFirstLastNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserShort", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserShort(ByVal psUserGUID As String) As ReturnValue
            ' Same request shape as GetUserFirstLastName: one string argument and a ReturnValue
            ' reply. The operation name passed to Invoke must match the attribute's action,
            ' otherwise the service rejects the request.
            Dim results() As Object = Me.Invoke("GetUserShort", New Object() {psUserGUID})
            ' As with every ReturnValue reply in this class, an empty result element gives Nothing
            ' rather than an exception.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserShortAsync(ByVal psUserGUID As String)
            ' Forwards with Nothing as userState, exactly as the other single-argument Async
            ' overloads do.
            Me.GetUserShortAsync(psUserGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserShortAsync(ByVal psUserGUID As String, ByVal userState As Object)
            ' Builds and caches the GetUserShort callback on its first use only.
            If (Me.GetUserShortOperationCompleted Is Nothing) Then
                Me.GetUserShortOperationCompleted = AddressOf Me.OnGetUserShortOperationCompleted
            End If
            ' The argument array must keep the order of the method's parameters, because the base
            ' class maps elements to SOAP parameters by position. With a single element, the order
            ' question does not arise here.
            Me.InvokeAsync("GetUserShort", New Object() {psUserGUID}, Me.GetUserShortOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for GetUserShortAsync. It is reached only through the cached
        ''' delegate.
        ''' </summary>
        Private Sub OnGetUserShortOperationCompleted(ByVal arg As Object)
            ' If no handler is attached to GetUserShortCompleted, the finished call is dropped.
            If (Not (Me.GetUserShortCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the base class's outcome in GetUserShortCompletedEventArgs and raises the
                ' event on the context captured when the call started.
                RaiseEvent GetUserShortCompleted(Me, New GetUserShortCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRptTicketData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRptTicketData(ByVal TicketGUID As String) As System.Data.DataSet
            ' Unlike most operations here, the reply is a DataSet itself rather than a
            ' ReturnValue. The service sends it as XML with schema and rows, and XmlSerializer
            ' rebuilds it through the DataSet's own XML support.
            Dim results() As Object = Me.Invoke("GetRptTicketData", New Object() {TicketGUID})
            ' A reply with no DataSet element yields Nothing, so callers should test it before
            ' reading its Tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetRptTicketDataAsync(ByVal TicketGUID As String)
            ' Calls the userState overload with Nothing.
            Me.GetRptTicketDataAsync(TicketGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetRptTicketDataAsync(ByVal TicketGUID As String, ByVal userState As Object)
            ' Lazily creates the GetRptTicketData callback. Because the cached delegate is shared,
            ' concurrent GetRptTicketData calls on one instance all complete through it, and only
            ' userState distinguishes them.
            If (Me.GetRptTicketDataOperationCompleted Is Nothing) Then
                Me.GetRptTicketDataOperationCompleted = AddressOf Me.OnGetRptTicketDataOperationCompleted
            End If
            ' TicketGUID is sent as the single wrapped parameter. The DataSet reply reaches the
            ' handler inside invokeArgs.Results.
            Me.InvokeAsync("GetRptTicketData", New Object() {TicketGUID}, Me.GetRptTicketDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetRptTicketDataCompleted for a finished asynchronous report request.
        ''' </summary>
        Private Sub OnGetRptTicketDataOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when nothing is subscribed.
            If (Not (Me.GetRptTicketDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes along Results, Error, Cancelled and UserState without inspecting them.
                ' Error handling is left entirely to the subscriber.
                RaiseEvent GetRptTicketDataCompleted(Me, New GetRptTicketDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAttachmentsByTicket", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAttachmentsByTicket(ByVal psTicketGUID As String) As ReturnValue
            ' Sends psTicketGUID and expects a ReturnValue. Any attachment data comes back inside
            ' that envelope, for example in ReturnDataset or ReturnByteValue, whichever the
            ' service fills.
            Dim results() As Object = Me.Invoke("GetAttachmentsByTicket", New Object() {psTicketGUID})
            ' Casts element 0 of the result array. Nothing passes through unchanged.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAttachmentsByTicketAsync(ByVal psTicketGUID As String)
            ' Nothing as userState, as with the other short overloads.
            Me.GetAttachmentsByTicketAsync(psTicketGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAttachmentsByTicketAsync(ByVal psTicketGUID As String, ByVal userState As Object)
            ' Creates the GetAttachmentsByTicket callback once per instance.
            If (Me.GetAttachmentsByTicketOperationCompleted Is Nothing) Then
                Me.GetAttachmentsByTicketOperationCompleted = AddressOf Me.OnGetAttachmentsByTicketOperationCompleted
            End If
            ' Starts the request in the background. The reply arrives later through
            ' OnGetAttachmentsByTicketOperationCompleted.
            Me.InvokeAsync("GetAttachmentsByTicket", New Object() {psTicketGUID}, Me.GetAttachmentsByTicketOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for GetAttachmentsByTicketAsync.
        ''' </summary>
        Private Sub OnGetAttachmentsByTicketOperationCompleted(ByVal arg As Object)
            ' Tests the hidden event delegate field. A missing subscriber means the reply is lost.
            If (Not (Me.GetAttachmentsByTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the outcome in GetAttachmentsByTicketCompletedEventArgs for the
                ' subscriber.
                RaiseEvent GetAttachmentsByTicketCompleted(Me, New GetAttachmentsByTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCustomerGUIDfromMachine", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCustomerGUIDfromMachine(ByVal psMachineGUID As String) As ReturnValue
            ' Sends psMachineGUID and expects a ReturnValue. Which ReturnValue property carries
            ' the answer is decided by the service, not by this proxy.
            Dim results() As Object = Me.Invoke("GetCustomerGUIDfromMachine", New Object() {psMachineGUID})
            ' Returns the deserialized envelope, or Nothing if the reply was empty.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCustomerGUIDfromMachineAsync(ByVal psMachineGUID As String)
            ' Forwards with Nothing as userState.
            Me.GetCustomerGUIDfromMachineAsync(psMachineGUID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCustomerGUIDfromMachineAsync(ByVal psMachineGUID As String, ByVal userState As Object)
            ' Caches the GetCustomerGUIDfromMachine callback on its first asynchronous use.
            If (Me.GetCustomerGUIDfromMachineOperationCompleted Is Nothing) Then
                Me.GetCustomerGUIDfromMachineOperationCompleted = AddressOf Me.OnGetCustomerGUIDfromMachineOperationCompleted
            End If
            ' Single string argument, passed in a one-element array.
            Me.InvokeAsync("GetCustomerGUIDfromMachine", New Object() {psMachineGUID}, Me.GetCustomerGUIDfromMachineOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for GetCustomerGUIDfromMachineAsync.
        ''' </summary>
        Private Sub OnGetCustomerGUIDfromMachineOperationCompleted(ByVal arg As Object)
            ' Does nothing when GetCustomerGUIDfromMachineCompleted has no handler.
            If (Not (Me.GetCustomerGUIDfromMachineCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the typed completion event with the four values taken from the base
                ' class.
                RaiseEvent GetCustomerGUIDfromMachineCompleted(Me, New GetCustomerGUIDfromMachineCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteOrphanedAttachments", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteOrphanedAttachments() As ReturnValue
            ' New Object(-1) {} builds a zero-length array, because an upper bound of -1 means no
            ' elements. That matches this operation's empty parameter list, and the request body
            ' carries only the wrapper element.
            Dim results() As Object = Me.Invoke("DeleteOrphanedAttachments", New Object(-1) {})
            ' The service reports its outcome in the ReturnValue envelope, for example in
            ' ReturnStatus and ReturnStatusMessage.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteOrphanedAttachmentsAsync()
            ' Overload resolution picks the userState overload, with Nothing as the state.
            Me.DeleteOrphanedAttachmentsAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteOrphanedAttachmentsAsync(ByVal userState As Object)
            ' Caches the DeleteOrphanedAttachments callback on its first asynchronous use.
            If (Me.DeleteOrphanedAttachmentsOperationCompleted Is Nothing) Then
                Me.DeleteOrphanedAttachmentsOperationCompleted = AddressOf Me.OnDeleteOrphanedAttachmentsOperationCompleted
            End If
            ' Uses the same zero-length argument array as the blocking call. Only userState
            ' distinguishes concurrent calls.
            Me.InvokeAsync("DeleteOrphanedAttachments", New Object(-1) {}, Me.DeleteOrphanedAttachmentsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for DeleteOrphanedAttachmentsAsync.
        ''' </summary>
        Private Sub OnDeleteOrphanedAttachmentsOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the outcome of the asynchronous call is never seen, including
            ' any failure.
            If (Not (Me.DeleteOrphanedAttachmentsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises DeleteOrphanedAttachmentsCompleted with the base class's results, error,
                ' cancelled flag and state.
                RaiseEvent DeleteOrphanedAttachmentsCompleted(Me, New DeleteOrphanedAttachmentsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HelloWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' Takes no arguments, like DeleteOrphanedAttachments. It serves as a round-trip check
            ' that the endpoint answers.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            ' The reply is a plain string rather than a ReturnValue. Nothing is returned if the
            ' element is absent.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HelloWorldAsync()
            ' Forwards with Nothing as userState.
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            ' Caches the HelloWorld callback once.
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            ' Starts the no-argument call in the background.
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for HelloWorldAsync.
        ''' </summary>
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            ' Skips the event when no handler is attached.
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises HelloWorldCompleted with the base class's outcome.
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Login", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Login(ByVal UserID As String, ByVal Password As String) As stUsers
            ' The array order UserID, then Password, must match the method's parameter order,
            ' because Invoke maps elements to SOAP parameters by position. Swapping them would
            ' send each value under the other's element name.
            Dim results() As Object = Me.Invoke("Login", New Object() {UserID, Password})
            ' The reply is an stUsers record. The service reports the login outcome inside it,
            ' through SuccessfullLogin and the ReturnStatus fields, not as an exception. A fault
            ' still throws.
            Return CType(results(0),stUsers)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LoginAsync(ByVal UserID As String, ByVal Password As String)
            ' Forwards both credentials with Nothing as userState.
            Me.LoginAsync(UserID, Password, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LoginAsync(ByVal UserID As String, ByVal Password As String, ByVal userState As Object)
            ' Caches the Login callback on its first asynchronous use.
            If (Me.LoginOperationCompleted Is Nothing) Then
                Me.LoginOperationCompleted = AddressOf Me.OnLoginOperationCompleted
            End If
            ' Same two-element, order-sensitive argument array as the blocking Login.
            Me.InvokeAsync("Login", New Object() {UserID, Password}, Me.LoginOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for LoginAsync.
        ''' </summary>
        Private Sub OnLoginOperationCompleted(ByVal arg As Object)
            ' If LoginCompleted has no handler, the reply record is discarded.
            If (Not (Me.LoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises LoginCompleted. The stUsers reply sits in Results, while Error and
                ' Cancelled report failure or cancellation.
                RaiseEvent LoginCompleted(Me, New LoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KeywordSearch", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function KeywordSearch(ByVal Keyword As String) As ReturnValue
            ' Sends Keyword as the single argument and expects a ReturnValue. The search results
            ' travel inside that envelope.
            Dim results() As Object = Me.Invoke("KeywordSearch", New Object() {Keyword})
            ' Casts element 0 of the reply array, which is Nothing if the element is absent.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub KeywordSearchAsync(ByVal Keyword As String)
            ' Forwards with Nothing as userState.
            Me.KeywordSearchAsync(Keyword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub KeywordSearchAsync(ByVal Keyword As String, ByVal userState As Object)
            ' Caches the KeywordSearch callback once per instance.
            If (Me.KeywordSearchOperationCompleted Is Nothing) Then
                Me.KeywordSearchOperationCompleted = AddressOf Me.OnKeywordSearchOperationCompleted
            End If
            ' Starts the search in the background. Each call should be given its own userState if
            ' several may be pending at once.
            Me.InvokeAsync("KeywordSearch", New Object() {Keyword}, Me.KeywordSearchOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for KeywordSearchAsync.
        ''' </summary>
        Private Sub OnKeywordSearchOperationCompleted(ByVal arg As Object)
            ' No subscriber means the search reply is dropped.
            If (Not (Me.KeywordSearchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises KeywordSearchCompleted with the base class's outcome.
                RaiseEvent KeywordSearchCompleted(Me, New KeywordSearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Shadows hides the base member but only forwards to it. The base class aborts the
            ' pending asynchronous call that was started with this same userState object, so
            ' callers need to keep the state they passed to the Async overload.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for a URL whose host is localhost, in any letter case, and whose port
        ''' is 1024 or higher. For example, a localhost URL on port 8080 gives True, while a
        ''' localhost URL on the default HTTP port 80 gives False, because 80 is below 1024.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Returns False early for Nothing. The second test compares references with the
            ' String.Empty instance, not string contents.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri parses the string and fills in the scheme's default port when none is
            ' written, so the port check below sees 80 for plain http.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' AndAlso checks the port first and skips the host comparison when the port is below
            ' 1024. OrdinalIgnoreCase makes LOCALHOST and localhost both match.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class ReturnValue
        
        ''' <summary>
        ''' ReturnValue is the reply envelope shared by most operations in clsNewData. It has a
        ''' status flag and message, one integer, one DataSet, four strings, one Boolean and one
        ''' byte array, and each operation fills only the slots it needs. XmlSerializer maps every
        ''' public property to an element of the same name, so renaming a property changes the
        ''' element it reads. After such a change, values arrive as defaults without any error.
        ''' </summary>
        Private returnStatusField As Boolean
        
        ''' <summary>
        ''' Holds the text that pairs with ReturnStatus. It stays Nothing when the reply omits the
        ''' element.
        ''' </summary>
        Private returnStatusMessageField As String
        
        ''' <summary>
        ''' Serialized under the element name ReturnValue through the XmlElement attribute on
        ''' ReturnValue1. The property can be renamed freely, but changing the attribute's name
        ''' would break the mapping to the service. An absent element leaves this at 0.
        ''' </summary>
        Private returnValue1Field As Integer
        
        ''' <summary>
        ''' A DataSet deserializes from the schema and rows embedded in the reply. It is Nothing
        ''' when the service sends none.
        ''' </summary>
        Private returnDatasetField As System.Data.DataSet
        
        ''' <summary>
        ''' The four string slots are generic. Which one carries what is decided per operation by
        ''' the service.
        ''' </summary>
        Private returnStringValueField As String
        
        Private returnStringValue1Field As String
        
        Private returnStringValue2Field As String
        
        Private returnStringValue3Field As String
        
        ''' <summary>
        ''' Like ReturnStatus, a missing element leaves this False, which cannot be told apart from
        ''' an explicit False.
        ''' </summary>
        Private returnBooleanValueField As Boolean
        
        ''' <summary>
        ''' Sent as base64 text because of the base64Binary data type on ReturnByteValue.
        ''' XmlSerializer decodes it into this array, and it is Nothing when absent.
        ''' </summary>
        Private returnByteValueField() As Byte
        
        '''<remarks/>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("ReturnValue")>  _
        Public Property ReturnValue1() As Integer
            Get
                Return Me.returnValue1Field
            End Get
            Set
                Me.returnValue1Field = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnDataset() As System.Data.DataSet
            Get
                Return Me.returnDatasetField
            End Get
            Set
                Me.returnDatasetField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnStringValue() As String
            Get
                Return Me.returnStringValueField
            End Get
            Set
                Me.returnStringValueField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnStringValue1() As String
            Get
                Return Me.returnStringValue1Field
            End Get
            Set
                Me.returnStringValue1Field = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnStringValue2() As String
            Get
                Return Me.returnStringValue2Field
            End Get
            Set
                Me.returnStringValue2Field = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnStringValue3() As String
            Get
                Return Me.returnStringValue3Field
            End Get
            Set
                Me.returnStringValue3Field = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnBooleanValue() As Boolean
            Get
                Return Me.returnBooleanValueField
            End Get
            Set
                Me.returnBooleanValueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property ReturnByteValue() As Byte()
            Get
                Return Me.returnByteValueField
            End Get
            Set
                Me.returnByteValueField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class stUsers
        
        ''' <summary>
        ''' stUsers is the record Login returns. It combines user profile values with the same
        ''' ReturnStatus, ReturnStatusMessage and ReturnValue trio used by ReturnValue, so callers
        ''' read the outcome through familiar property names. Element names follow the property
        ''' names exactly, including mixed casing such as userGUID next to LastName. The service's
        ''' element names must match these property names letter for letter, or the values stay at
        ''' their defaults.
        ''' </summary>
        Private userGUIDField As String
        
        Private loginDField As String
        
        Private pwdField As String
        
        Private firstNameField As String
        
        Private lastNameField As String
        
        Private emailField As String
        
        ''' <summary>
        ''' The Boolean flags default to False when the service omits their elements, so an omitted
        ''' flag reads the same as a denied one.
        ''' </summary>
        Private isAdminField As Boolean
        
        Private isTrainerField As Boolean
        
        Private isPowerUserField As Boolean
        
        Private idField As String
        
        Private autoAssignDeptsField As String
        
        Private disableField As Boolean
        
        ''' <summary>
        ''' SuccessfullLogin is a separate flag from ReturnStatus. The service may set the two
        ''' independently, so callers should decide which one means success for their case.
        ''' </summary>
        Private successfullLoginField As Boolean
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        ''' <summary>
        ''' The property for this field is named ReturnValue, the same as the ReturnValue class.
        ''' Inside stUsers the property name takes precedence, so referring to the class type there
        ''' needs the namespace-qualified name TorraRex.ReturnValue.
        ''' </summary>
        Private returnValueField As Integer
        
        '''<remarks/>
        Public Property userGUID() As String
            Get
                Return Me.userGUIDField
            End Get
            Set
                Me.userGUIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property loginD() As String
            Get
                Return Me.loginDField
            End Get
            Set
                Me.loginDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property pwd() As String
            Get
                Return Me.pwdField
            End Get
            Set
                Me.pwdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property firstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isAdmin() As Boolean
            Get
                Return Me.isAdminField
            End Get
            Set
                Me.isAdminField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isTrainer() As Boolean
            Get
                Return Me.isTrainerField
            End Get
            Set
                Me.isTrainerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isPowerUser() As Boolean
            Get
                Return Me.isPowerUserField
            End Get
            Set
                Me.isPowerUserField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AutoAssignDepts() As String
            Get
                Return Me.autoAssignDeptsField
            End Get
            Set
                Me.autoAssignDeptsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Disable() As Boolean
            Get
                Return Me.disableField
            End Get
            Set
                Me.disableField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property SuccessfullLogin() As Boolean
            Get
                Return Me.successfullLoginField
            End Get
            Set
                Me.successfullLoginField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class stTasksUserXref
        
        ''' <summary>
        ''' stTasksUserXref is a serializable record that XmlSerializer maps element by element to
        ''' the service's schema. It holds three GUID strings, alert settings and the common status
        ''' trio. None of the operations shown here send or return it, but it keeps the same
        ''' name-based mapping rules as the other records.
        ''' </summary>
        Private primGUIDField As String
        
        Private userGUIDField As String
        
        Private taskGUIDField As String
        
        Private alertField As Boolean
        
        ''' <summary>
        ''' Date is a value type, so an absent element leaves this at Date.MinValue rather than
        ''' Nothing. Code that needs to tell "not set" apart from a real value must test for
        ''' Date.MinValue.
        ''' </summary>
        Private nextAlertField As Date
        
        Private remindTimeField As Date
        
        ''' <summary>
        ''' This status trio follows the same pattern as in ReturnValue and stUsers.
        ''' </summary>
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        '''<remarks/>
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UserGUID() As String
            Get
                Return Me.userGUIDField
            End Get
            Set
                Me.userGUIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property TaskGUID() As String
            Get
                Return Me.taskGUIDField
            End Get
            Set
                Me.taskGUIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Alert() As Boolean
            Get
                Return Me.alertField
            End Get
            Set
                Me.alertField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property NextAlert() As Date
            Get
                Return Me.nextAlertField
            End Get
            Set
                Me.nextAlertField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RemindTime() As Date
            Get
                Return Me.remindTimeField
            End Get
            Set
                Me.remindTimeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class stAttachUserList
        
        ''' <summary>
        ''' stAttachUserList has the alert and reminder fields of stTasksUserXref, minus the user
        ''' and primary GUIDs, plus a ReturnDataset. The list itself is presumably carried in that
        ''' DataSet rather than in separate properties.
        ''' </summary>
        Private taskGUIDField As String
        
        Private alertField As Boolean
        
        ''' <summary>
        ''' Like the other Date fields, this defaults to Date.MinValue when the element is missing.
        ''' </summary>
        Private nextAlertField As Date
        
        Private remindTimeField As Date
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        ''' <summary>
        ''' Holds rows as a DataSet, serialized with its schema. It is Nothing when the reply
        ''' carries none.
        ''' </summary>
        Private returnDatasetField As System.Data.DataSet
        
        '''<remarks/>
        Public Property TaskGUID() As String
            Get
                Return Me.taskGUIDField
            End Get
            Set
                Me.taskGUIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Alert() As Boolean
            Get
                Return Me.alertField
            End Get
            Set
                Me.alertField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property NextAlert() As Date
            Get
                Return Me.nextAlertField
            End Get
            Set
                Me.nextAlertField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RemindTime() As Date
            Get
                Return Me.remindTimeField
            End Get
            Set
                Me.remindTimeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnDataset() As System.Data.DataSet
            Get
                Return Me.returnDatasetField
            End Get
            Set
                Me.returnDatasetField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class stTasks
        
        ''' <summary>
        ''' stTasks is the largest record here. It holds identifying GUID strings, scheduling dates,
        ''' ordering and progress numbers, free text and the common status trio. XmlSerializer maps
        ''' every property to an element of the same name, and the setters check nothing, so any
        ''' range rule, such as for Percentage or Priority, must be enforced by the caller or the
        ''' service.
        ''' </summary>
        Private primGUIDField As String
        
        Private custGUIDField As String
        
        Private userGUIDField As String
        
        Private ticketGUIDField As String
        
        ''' <summary>
        ''' Each Date field in stTasks defaults to Date.MinValue when its element is absent.
        ''' </summary>
        Private dateCreatedField As Date
        
        ''' <summary>
        ''' Long maps to a 64-bit integer in the serialized XML. Values outside the Long range cause
        ''' an error during deserialization.
        ''' </summary>
        Private intervalField As Long
        
        Private nextAlertField As Date
        
        Private priorityField As Integer
        
        ''' <summary>
        ''' Stored as a string, not as a nested stTasks, so the other task must be looked up
        ''' separately.
        ''' </summary>
        Private dependentTaskField As String
        
        Private descriptionField As String
        
        Private completeField As Boolean
        
        ''' <summary>
        ''' A plain Integer. Nothing in the setter limits it, so values outside any expected range
        ''' pass through unchanged.
        ''' </summary>
        Private percentageField As Integer
        
        Private alertField As Boolean
        
        Private dateEditedField As Date
        
        Private editedByField As String
        
        Private machineGUIDField As String
        
        Private notesField As String
        
        Private remindTimeField As Date
        
        Private dueDateField As Date
        
        ''' <summary>
        ''' Same status trio as the other records. Its values are set by the service, not checked
        ''' here.
        ''' </summary>
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        '''<remarks/>
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property custGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set
                Me.custGUIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UserGUID() As String
            Get
                Return Me.userGUIDField
            End Get
            Set
                Me.userGUIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property TicketGUID() As String
            Get
                Return Me.ticketGUIDField
            End Get
            Set
                Me.ticketGUIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DateCreated() As Date
            Get
                Return Me.dateCreatedField
            End Get
            Set
                Me.dateCreatedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Interval() As Long
            Get
                Return Me.intervalField
            End Get
            Set
                Me.intervalField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property NextAlert() As Date
            Get
                Return Me.nextAlertField
            End Get
            Set
                Me.nextAlertField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Priority() As Integer
            Get
                Return Me.priorityField
            End Get
            Set
                Me.priorityField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DependentTask() As String
            Get
                Return Me.dependentTaskField
            End Get
            Set
                Me.dependentTaskField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Complete() As Boolean
            Get
                Return Me.completeField
            End Get
            Set
                Me.completeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Percentage() As Integer
            Get
                Return Me.percentageField
            End Get
            Set
                Me.percentageField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Alert() As Boolean
            Get
                Return Me.alertField
            End Get
            Set
                Me.alertField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DateEdited() As Date
            Get
                Return Me.dateEditedField
            End Get
            Set
                Me.dateEditedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EditedBy() As String
            Get
                Return Me.editedByField
            End Get
            Set
                Me.editedByField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property MachineGUID() As String
            Get
                Return Me.machineGUIDField
            End Get
            Set
                Me.machineGUIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set
                Me.notesField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RemindTime() As Date
            Get
                Return Me.remindTimeField
            End Get
            Set
                Me.remindTimeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DueDate() As Date
            Get
                Return Me.dueDateField
            End Get
            Set
                Me.dueDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
End Namespace
