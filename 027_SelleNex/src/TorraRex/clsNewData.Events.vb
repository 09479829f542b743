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
        
        '''<remarks/>
        Public Event GetRemoteAuthByPermAuthCompleted As GetRemoteAuthByPermAuthCompletedEventHandler
        
        '''<remarks/>
        Public Event GetRemoteAuthBySerialCompleted As GetRemoteAuthBySerialCompletedEventHandler
        
        '''<remarks/>
        Public Event DeleteRemoteAuthCompleted As DeleteRemoteAuthCompletedEventHandler
        
        '''<remarks/>
        Public Event GetNextTicketNumCompleted As GetNextTicketNumCompletedEventHandler
        
        '''<remarks/>
        Public Event InsertTicketsNoteCompleted As InsertTicketsNoteCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTicketAncillDataCompleted As GetTicketAncillDataCompletedEventHandler
        
        '''<remarks/>
        Public Event InsertTicketCompleted As InsertTicketCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateTicketCompleted As UpdateTicketCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTicketCompleted As GetTicketCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTicketNotesCompleted As GetTicketNotesCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTickets_PerUserCompleted As GetTickets_PerUserCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTickets_PerUser_v2Completed As GetTickets_PerUser_v2CompletedEventHandler
        
        '''<remarks/>
        Public Event GetTicketsCompanyContainsCompleted As GetTicketsCompanyContainsCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTicketsMachineDownCompleted As GetTicketsMachineDownCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateTicketCustGUIDCompleted As UpdateTicketCustGUIDCompletedEventHandler
        
        '''<remarks/>
        Public Event FixTicketCustGUIDCompleted As FixTicketCustGUIDCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTicketsByCustomerCompleted As GetTicketsByCustomerCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTicketSingleTicketCompleted As GetTicketSingleTicketCompletedEventHandler
        
        '''<remarks/>
        Public Event IsTicketCheckedOutCompleted As IsTicketCheckedOutCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckTicketOutCompleted As CheckTicketOutCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckTicketInCompleted As CheckTicketInCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProjectDataCompleted As GetProjectDataCompletedEventHandler
        
        '''<remarks/>
        Public Event InsertProjectCompleted As InsertProjectCompletedEventHandler
        
        '''<remarks/>
        Public Event EditProjectCompleted As EditProjectCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProjectsByMachineCompleted As GetProjectsByMachineCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProjectsByTicketCompleted As GetProjectsByTicketCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProjectsByUserCreatedCompleted As GetProjectsByUserCreatedCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProjectsByUserAssignedCompleted As GetProjectsByUserAssignedCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTaskDataCompleted As GetTaskDataCompletedEventHandler
        
        '''<remarks/>
        Public Event InsertTaskCompleted As InsertTaskCompletedEventHandler
        
        '''<remarks/>
        Public Event EditTaskCompleted As EditTaskCompletedEventHandler
        
        '''<remarks/>
        Public Event CancelTaskCompleted As CancelTaskCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTasksByMachineCompleted As GetTasksByMachineCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTasksByCustomerCompleted As GetTasksByCustomerCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTasksByTicketCompleted As GetTasksByTicketCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTasksByUserCreatedCompleted As GetTasksByUserCreatedCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTasksByUserAssignedCompleted As GetTasksByUserAssignedCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTasksByUserAssignedRemindTodayCompleted As GetTasksByUserAssignedRemindTodayCompletedEventHandler
        
        '''<remarks/>
        Public Event GenerateUserAttachListCompleted As GenerateUserAttachListCompletedEventHandler
        
        '''<remarks/>
        Public Event GetUserListAttachedToTaskCompleted As GetUserListAttachedToTaskCompletedEventHandler
        
        '''<remarks/>
        Public Event PostponeTaskCompleted As PostponeTaskCompletedEventHandler
        
        '''<remarks/>
        Public Event GetXRefDataCompleted As GetXRefDataCompletedEventHandler
        
        '''<remarks/>
        Public Event IsUserAttachedToTaskCompleted As IsUserAttachedToTaskCompletedEventHandler
        
        '''<remarks/>
        Public Event InsertTaskXREFCompleted As InsertTaskXREFCompletedEventHandler
        
        '''<remarks/>
        Public Event EditTaskXREFCompleted As EditTaskXREFCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTasksByUserCompleted As GetTasksByUserCompletedEventHandler
        
        '''<remarks/>
        Public Event DeleteAttachedUserCompleted As DeleteAttachedUserCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDepartmentsCompleted As GetDepartmentsCompletedEventHandler
        
        '''<remarks/>
        Public Event GetUsersCompleted As GetUsersCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDeptUsersCompleted As GetDeptUsersCompletedEventHandler
        
        '''<remarks/>
        Public Event GetUserFirstLastNameCompleted As GetUserFirstLastNameCompletedEventHandler
        
        '''<remarks/>
        Public Event GetUserShortCompleted As GetUserShortCompletedEventHandler
        
        '''<remarks/>
        Public Event GetRptTicketDataCompleted As GetRptTicketDataCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAttachmentsByTicketCompleted As GetAttachmentsByTicketCompletedEventHandler
        
        '''<remarks/>
        Public Event GetCustomerGUIDfromMachineCompleted As GetCustomerGUIDfromMachineCompletedEventHandler
        
        '''<remarks/>
        Public Event DeleteOrphanedAttachmentsCompleted As DeleteOrphanedAttachmentsCompletedEventHandler
        
        '''<remarks/>
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        '''<remarks/>
        Public Event LoginCompleted As LoginCompletedEventHandler
        
        '''<remarks/>
        Public Event KeywordSearchCompleted As KeywordSearchCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DynamicSearch", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DynamicSearch(ByVal strSQL As String) As ReturnValue
            ' Runs the DynamicSearch web method synchronously: Invoke serializes strSQL into a
            ' wrapped, literal SOAP request under the DynamicSearch action given in the attribute
            ' above, posts it, and blocks until the reply is parsed. A SOAP fault or HTTP failure
            ' surfaces as an exception thrown here rather than as a return value.
            Dim results() As Object = Me.Invoke("DynamicSearch", New Object() {strSQL})
            ' Invoke hands back every value in the response as an Object array, and the method's
            ' single return value sits at index 0. It is cast to ReturnValue with CType, which
            ' Option Strict Off permits without a compile-time check.
            Return CType(results(0),ReturnValue)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DynamicSearchAsync(ByVal strSQL As String)
            ' This overload passes Nothing as userState, so the completion handler gets no caller
            ' token back. It then cannot tell apart several DynamicSearch calls that finish while
            ' the same proxy instance is in use.
            Me.DynamicSearchAsync(strSQL, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DynamicSearchAsync(ByVal strSQL As String, ByVal userState As Object)
            ' The completion callback is created only on the first asynchronous call and stored
            ' for reuse. Later calls hand InvokeAsync the same delegate instead of building a new
            ' one each time.
            If (Me.DynamicSearchOperationCompleted Is Nothing) Then
                ' Binds the stored SendOrPostCallback to OnDynamicSearchOperationCompleted, the
                ' method that turns the raw completion data into the public DynamicSearchCompleted
                ' event.
                Me.DynamicSearchOperationCompleted = AddressOf Me.OnDynamicSearchOperationCompleted
            End If
            ' Returns at once while the request runs in the background. Under the event-based
            ' async pattern the callback is posted through the synchronization context captured
            ' when the call began, so in a UI application the handler runs on that UI thread.
            ' userState travels with the call and comes back unchanged in the completion
            ' arguments.
            Me.InvokeAsync("DynamicSearch", New Object() {strSQL}, Me.DynamicSearchOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The parameter is typed Object because SendOrPostCallback requires that signature. In
        ''' practice it carries the InvokeCompletedEventArgs that InvokeAsync builds when the call
        ''' finishes.
        ''' </summary>
        Private Sub OnDynamicSearchOperationCompleted(ByVal arg As Object)
            ' DynamicSearchCompletedEvent is the hidden backing field Visual Basic creates for the
            ' DynamicSearchCompleted event, and it is Nothing while no handler is attached. In
            ' that case the result is dropped without allocating event arguments, and so is any
            ' error the call produced.
            If (Not (Me.DynamicSearchCompletedEvent) Is Nothing) Then
                ' The cast restores the completion data: Results holds the deserialized response
                ' values, Error holds any transport or SOAP fault exception, and Cancelled and
                ' UserState describe how the call ended and which call it was.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with this proxy as sender. The whole Results array, the error,
                ' the cancel flag and the caller's userState are passed to
                ' DynamicSearchCompletedEventArgs, so a handler sees the same values the
                ' synchronous path would have returned or thrown.
                RaiseEvent DynamicSearchCompleted(Me, New DynamicSearchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
