Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex

    ''' <summary>
    ''' Client of the TorraRex web service (SOAP document/literal, binding clsNewDataSoap) with the
    ''' calls this library makes. The address is the rcCloudHook_TorraRex_clsNewData setting.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="clsNewDataSoap", [Namespace]:="http://tempuri.org/")>
    Partial Public Class clsNewData
        Inherits SoapHttpClientProtocol

        ''' <summary>
        ''' Each instance posts to the address held in the rcCloudHook_TorraRex_clsNewData
        ''' application setting. Changing Url on an instance redirects only that instance's calls.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.Url = Global.rcCloudHook.My.MySettings.Default.rcCloudHook_TorraRex_clsNewData
        End Sub

        ''' <summary>
        ''' Wrapped literal style means the request body is one element named after the operation,
        ''' in the tempuri.org namespace. That element holds psSerial as its child, and the
        ''' SOAPAction header carries the URI given here.
        ''' </summary>
        <SoapDocumentMethod("http://tempuri.org/GetRemoteAuthBySerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetRemoteAuthBySerial(ByVal psSerial As String) As stRemoteAuth
            ' Invoke looks up this method's attributes by the name string, so that string must
            ' match the method name. It returns the response values as an object array whose
            ' element 0 is the deserialized return value.
            Return CType(Me.Invoke("GetRemoteAuthBySerial", New Object() {psSerial})(0), stRemoteAuth)
        End Function

        <SoapDocumentMethod("http://tempuri.org/GetTokenizedDataBySerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetTokenizedDataBySerial(ByVal psSerial As String) As stTokenData
            Return CType(Me.Invoke("GetTokenizedDataBySerial", New Object() {psSerial})(0), stTokenData)
        End Function

        <SoapDocumentMethod("http://tempuri.org/ReturnCurrentServerTime", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ReturnCurrentServerTime() As Date
            ' New Object(-1) {} is an empty array, so the request element carries no parameters.
            Return CType(Me.Invoke("ReturnCurrentServerTime", New Object(-1) {})(0), Date)
        End Function

        <SoapDocumentMethod("http://tempuri.org/InsertLockLog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function InsertLockLog(ByVal psLockLog As stLockLog) As stLockLog
            ' The whole log entry is serialized into the request. The entry the server sends back
            ' comes out of element 0 of the response, with its ReturnStatus and
            ' ReturnStatusMessage as the server set them.
            Return CType(Me.Invoke("InsertLockLog", New Object() {psLockLog})(0), stLockLog)
        End Function
    End Class

    ''' <summary>
    ''' A seat's remote authorisation.
    ''' </summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Partial Public Class stRemoteAuth
        ''' <summary>
        ''' XmlSerializer maps each public read/write property to a child element of the same name
        ''' in the tempuri.org namespace. Renaming a property breaks the match with the service's
        ''' XML.
        ''' </summary>
        Public Property Active As Boolean
        Public Property DeActivateDate As Date
        Public Property PermAuth As Boolean
    End Class

    ''' <summary>
    ''' The token of a product serial; ReturnValue 0 found, 1 serial unknown, 2 and up a server error.
    ''' </summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Partial Public Class stTokenData
        Public Property SerialNumber As String
        Public Property ProgramID As Integer
        Public Property Disabled As Boolean
        Public Property Perpetual As Boolean
        Public Property EndDate As Date
        Public Property StartDate As Date
        Public Property NoContactDropLimit As Integer
        Public Property RenewalInterval As Integer
        Public Property LastPoleDate As Date
        Public Property DayCountSinceLastPoll As Integer
        Public Property Anchor As Boolean
        Public Property LockSerial As String
        Public Property DateTamper As Date
        Public Property DateTamperCount As Integer
        Public Property FailedConnectionCount As Integer
        Public Property ReturnStatus As Boolean
        Public Property ReturnStatusMessage As String
        Public Property ReturnValue As Integer
    End Class

    ''' <summary>
    ''' Enum values travel as their member names, so ConnectAttempt is written as the text
    ''' "ConnectAttempt".
    ''' </summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Public Enum enuLockStatus
        ConnectAttempt
    End Enum

    ''' <summary>
    ''' One entry of the lock log.
    ''' </summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Partial Public Class stLockLog
        Public Property primGUID As String
        Public Property AccessDate As Date
        Public Property LockSerial As String
        Public Property ProdSerial As String
        ''' <summary>
        ''' Status uses enuLockStatus, so only members declared in that enum can be sent or read
        ''' back.
        ''' </summary>
        Public Property Status As enuLockStatus
        Public Property ReturnStatus As Boolean
        Public Property ReturnStatusMessage As String
    End Class

    ''' <summary>
    ''' Results of service calls that this library does not make; named by the completed-event
    ''' classes of Reference.SerialTicketEventArgs.vb and Reference.HelloAndProjectEventArgs.vb.
    ''' </summary>
    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Partial Public Class ReturnValue
    End Class

    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Partial Public Class stTicketData
    End Class

    <Serializable(), XmlType([Namespace]:="http://tempuri.org/")>
    Partial Public Class stSerialNumbers
    End Class

End Namespace
