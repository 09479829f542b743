' Holds the client side of a SOAP web service: the class inherits SoapHttpClientProtocol, so the
' base type does the HTTP transport and XML serialization against whatever Url points to. The
' constructor takes the endpoint address from application settings and decides whether to use
' default credentials from how that address is classified. The Url and UseDefaultCredentials
' properties shadow the base members and share one private flag,
' useDefaultCredentialsSetExplicitly, which records whether the credential choice came from a
' caller or from the constructor. That flag is what lets a later Url change undo an automatic
' credential choice without overriding one a caller made. The SendOrPostCallback fields and the
' Completed events are named in matching pairs, one name per service operation.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="clsNewDataSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class clsNewData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Holds a SendOrPostCallback delegate for the DynamicSearch operation; the constructor
        ''' never assigns it, so, like the other callback fields below, it stays Nothing until some
        ''' other code sets it.
        ''' </summary>
        Private DynamicSearchOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTickets_OpenOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTickets_ClosedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTickets_ActiveOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTickets_CheckedOutOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAttachmentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertAttachmentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteAttachmentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DoesFileExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertMachineOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateMachineOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMachineDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMachineListAllOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMachineListByCustMiniOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMachineListByCustOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SearchMachineListBySerialOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLocationDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertLocationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditLocationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLocationsByCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteLocationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomerDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SearchCompanyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomerPickListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRemoteAuthDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertRemoteAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditRemoteAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRemoteAuthByCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRemoteAuthByPermAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRemoteAuthBySerialOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteRemoteAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback slot paired by name with the GetNextTicketNum operation; it follows the same
        ''' pattern as the field above and carries no state of its own beyond the delegate
        ''' reference.
        ''' </summary>
        Private GetNextTicketNumOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertTicketsNoteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTicketAncillDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTicketNotesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTickets_PerUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTickets_PerUser_v2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTicketsCompanyContainsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTicketsMachineDownOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateTicketCustGUIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FixTicketCustGUIDOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTicketsByCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTicketSingleTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsTicketCheckedOutOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback slot for the CheckTicketOut operation; it is kept apart from the CheckTicketIn
        ''' slot below, so the two operations never share a delegate.
        ''' </summary>
        Private CheckTicketOutOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckTicketInOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectsByMachineOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectsByTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectsByUserCreatedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProjectsByUserAssignedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTaskDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CancelTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTasksByMachineOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTasksByCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTasksByTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTasksByUserCreatedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTasksByUserAssignedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTasksByUserAssignedRemindTodayOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GenerateUserAttachListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserListAttachedToTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PostponeTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetXRefDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsUserAttachedToTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertTaskXREFOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EditTaskXREFOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTasksByUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteAttachedUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDepartmentsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Last callback slot, paired with GetDeptUsers; it is declared the same way as the fields
        ''' above.
        ''' </summary>
        Private GetDeptUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True when the credential setting should be left alone on later Url changes. It is False
        ''' only after the constructor itself turned on default credentials for an address that
        ''' passed the local check. Any set through the shadowed UseDefaultCredentials property
        ''' makes it True again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' Runs the base constructor first, so the base Url and UseDefaultCredentials exist
            ' before this class reads or writes them.
            MyBase.New
            ' Assigning Me.Url goes through the shadowed setter below. At this point the flag
            ' still holds its default value of False.
            Me.Url = Global.SelleNex.My.MySettings.Default.SelleNex_TorraRex_clsNewData
            ' The credential choice depends on how this address is classified. Any other result
            ' counts as a caller-controlled setup.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowed UseDefaultCredentials setter, which also sets the
                ' flag to True. That is why the next line has to run after it.
                Me.UseDefaultCredentials = true
                ' Puts the flag back to False, marking default credentials as the constructor's
                ' own choice. If this line came before the one above, the setter would leave the
                ' flag True, and a later Url change would never turn the credentials off.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' With a non-local address the credentials are left as they are. The flag is set
                ' to True so that later Url changes never touch them.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Hides the base Url so that every assignment through this class runs the credential check
        ''' before the address changes.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current address is local, the constructor
                ' chose the credentials, and the new address is not local. For example, if the
                ' constructor ran with a local address, UseDefaultCredentials is True and the flag
                ' is False; assigning a non-local Url then turns the credentials off. If a caller
                ' had set UseDefaultCredentials at any time, the flag is True and the credentials
                ' stay as they are.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes to MyBase directly instead of going through the shadowed property.
                    ' This keeps the flag at False, so the change is still treated as automatic.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The address is stored only after the check, because the condition above reads
                ' the old value through MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Hides the base UseDefaultCredentials so that any assignment made through this class is
        ''' recorded as an explicit choice.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Marks the choice as explicit after storing it. From then on the Url setter never
                ' changes the credentials, whichever addresses are assigned later.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event DynamicSearchCompleted As DynamicSearchCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTickets_OpenCompleted As GetTickets_OpenCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTickets_ClosedCompleted As GetTickets_ClosedCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTickets_ActiveCompleted As GetTickets_ActiveCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTickets_CheckedOutCompleted As GetTickets_CheckedOutCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAttachmentCompleted As GetAttachmentCompletedEventHandler
        
        '''<remarks/>
        Public Event InsertAttachmentCompleted As InsertAttachmentCompletedEventHandler
        
        '''<remarks/>
        Public Event DeleteAttachmentCompleted As DeleteAttachmentCompletedEventHandler
        
        '''<remarks/>
        Public Event DoesFileExistCompleted As DoesFileExistCompletedEventHandler
        
        '''<remarks/>
        Public Event InsertMachineCompleted As InsertMachineCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateMachineCompleted As UpdateMachineCompletedEventHandler
        
        '''<remarks/>
        Public Event GetMachineDataCompleted As GetMachineDataCompletedEventHandler
        
        '''<remarks/>
        Public Event GetMachineListAllCompleted As GetMachineListAllCompletedEventHandler
        
        '''<remarks/>
        Public Event GetMachineListByCustMiniCompleted As GetMachineListByCustMiniCompletedEventHandler
        
        '''<remarks/>
        Public Event GetMachineListByCustCompleted As GetMachineListByCustCompletedEventHandler
        
        '''<remarks/>
        Public Event SearchMachineListBySerialCompleted As SearchMachineListBySerialCompletedEventHandler
        
        '''<remarks/>
        Public Event GetLocationDataCompleted As GetLocationDataCompletedEventHandler
        
        '''<remarks/>
        Public Event InsertLocationCompleted As InsertLocationCompletedEventHandler
        
        '''<remarks/>
        Public Event EditLocationCompleted As EditLocationCompletedEventHandler
        
        '''<remarks/>
        Public Event GetLocationsByCustomerCompleted As GetLocationsByCustomerCompletedEventHandler
        
        '''<remarks/>
        Public Event DeleteLocationCompleted As DeleteLocationCompletedEventHandler
        
        '''<remarks/>
        Public Event GetCustomerDataCompleted As GetCustomerDataCompletedEventHandler
        
        '''<remarks/>
        Public Event InsertCustomerCompleted As InsertCustomerCompletedEventHandler
        
        '''<remarks/>
        Public Event EditCustomerCompleted As EditCustomerCompletedEventHandler
        
        '''<remarks/>
        Public Event SearchCompanyCompleted As SearchCompanyCompletedEventHandler
        
        '''<remarks/>
        Public Event GetCustomerPickListCompleted As GetCustomerPickListCompletedEventHandler
        
        '''<remarks/>
        Public Event GetRemoteAuthDataCompleted As GetRemoteAuthDataCompletedEventHandler
        
        '''<remarks/>
        Public Event InsertRemoteAuthCompleted As InsertRemoteAuthCompletedEventHandler
        
        '''<remarks/>
        Public Event EditRemoteAuthCompleted As EditRemoteAuthCompletedEventHandler
        
        '''<remarks/>
        Public Event GetRemoteAuthByCustomerCompleted As GetRemoteAuthByCustomerCompletedEventHandler
        
    End Class
    
End Namespace
