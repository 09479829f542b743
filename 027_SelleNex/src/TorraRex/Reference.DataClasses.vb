' Declares the XML-serializable record types that a web service and its client exchange for
' projects, tickets, remote authorizations, customers, locations, machines and attachments,
' together with the completion argument types handed back by asynchronous calls. Each record is a
' set of private fields behind public read/write properties. XmlSerializer turns each property
' into an element of the same name, in the namespace set by XmlTypeAttribute, so property names
' and their casing are the wire contract. Every record also carries ReturnStatus,
' ReturnStatusMessage and ReturnValue, so one object holds both the data and an outcome. Each
' completion type keeps a results array. When Result is read, it first rethrows any recorded error
' or cancellation and then casts the first slot to the declared type.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TorraRex
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class stProjects
        
        ''' <summary>
        ''' Holds one project record: a key string, a name and description, three identifier strings
        ''' for a customer, a ticket and a machine, audit stamps, progress, two flags and the
        ''' outcome trio. The identifiers are plain strings. Nothing in this class checks their
        ''' format or whether they match any other record, so a misspelt identifier travels
        ''' unchanged.
        ''' </summary>
        Private primGUIDField As String
        
        Private projectNameField As String
        
        Private projectDescField As String
        
        Private custGUIDField As String
        
        Private ticketGUIDField As String
        
        Private machineGUIDField As String
        
        Private createdByField As String
        
        ''' <summary>
        ''' Date is a value type, so when no value is set it stays Date.MinValue. XmlSerializer
        ''' still writes that value as an element; it does not leave the element out as it does for
        ''' a Nothing string.
        ''' </summary>
        Private createdOnField As Date
        
        Private editedByField As String
        
        Private editedOnField As Date
        
        ''' <summary>
        ''' Any Integer is accepted and no range is enforced, so -5 or 250 is stored and serialized
        ''' exactly as given.
        ''' </summary>
        Private percentageCompleteField As Integer
        
        ''' <summary>
        ''' Complete, Status and PercentageComplete are independent fields and nothing keeps them
        ''' consistent. PercentageComplete = 100 with Complete = False is a valid object here.
        ''' </summary>
        Private completeField As Boolean
        
        Private statusField As Boolean
        
        ''' <summary>
        ''' ReturnStatus, ReturnStatusMessage and ReturnValue form the outcome trio that every
        ''' record type in this namespace repeats, so the object that carries the data can also
        ''' report how an operation went. Their meaning is set by whoever fills them, not by this
        ''' class.
        ''' </summary>
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        ''' <summary>
        ''' Integer defaults to 0 when unset, so a receiver cannot tell an explicit 0 from a value
        ''' that was never assigned.
        ''' </summary>
        Private returnValueField As Integer
        
        ''' <summary>
        ''' The property name, not the field name, becomes the XML element name, and XML names are
        ''' case-sensitive. Renaming or recasing primGUID changes what is sent and what can be read
        ''' back.
        ''' </summary>
        Public Property primGUID() As String
            Get
                ' The getter returns the stored field directly, so a read never fails and never
                ' changes state.
                Return Me.primGUIDField
            End Get
            Set
                ' The setter stores the value without validation. Nothing is accepted, and a
                ' Nothing string is left out of the serialized elements.
                Me.primGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' ProjectName and ProjectDesc start with capitals while primGUID and custGUID do not. The
        ''' element names follow that mixed casing exactly, so both sides must spell them the same
        ''' way.
        ''' </summary>
        Public Property ProjectName() As String
            Get
                Return Me.projectNameField
            End Get
            Set
                Me.projectNameField = value
            End Set
        End Property
        
        Public Property ProjectDesc() As String
            Get
                Return Me.projectDescField
            End Get
            Set
                Me.projectDescField = value
            End Set
        End Property
        
        Public Property custGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set
                Me.custGUIDField = value
            End Set
        End Property
        
        Public Property ticketGUID() As String
            Get
                Return Me.ticketGUIDField
            End Get
            Set
                Me.ticketGUIDField = value
            End Set
        End Property
        
        Public Property machineGUID() As String
            Get
                Return Me.machineGUIDField
            End Get
            Set
                Me.machineGUIDField = value
            End Set
        End Property
        
        Public Property CreatedBy() As String
            Get
                Return Me.createdByField
            End Get
            Set
                Me.createdByField = value
            End Set
        End Property
        
        Public Property CreatedOn() As Date
            Get
                Return Me.createdOnField
            End Get
            Set
                ' The Date is stored as given, including its Kind; no time-zone conversion happens
                ' here, so what a reader sees depends on how the caller built the value.
                Me.createdOnField = value
            End Set
        End Property
        
        Public Property EditedBy() As String
            Get
                Return Me.editedByField
            End Get
            Set
                Me.editedByField = value
            End Set
        End Property
        
        Public Property EditedOn() As Date
            Get
                Return Me.editedOnField
            End Get
            Set
                Me.editedOnField = value
            End Set
        End Property
        
        Public Property PercentageComplete() As Integer
            Get
                Return Me.percentageCompleteField
            End Get
            Set
                Me.percentageCompleteField = value
            End Set
        End Property
        
        Public Property Complete() As Boolean
            Get
                Return Me.completeField
            End Get
            Set
                Me.completeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Status is Boolean here but String in stCustomer. Code that moves a value between the two
        ''' relies on conversion, which Option Strict Off lets through at compile time.
        ''' </summary>
        Public Property Status() As Boolean
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class stTicketData
        
        ''' <summary>
        ''' Holds one support ticket: identifiers for the ticket, an edit, a machine, a submitter, a
        ''' customer and several lookup values, plus text fields, two Date stamps, a check-out pair,
        ''' order references and the outcome trio. All identifier-like fields are Strings with no
        ''' format checks.
        ''' </summary>
        Private ticketGUIDField As String
        
        ''' <summary>
        ''' editGUID is stored alongside ticketGUID. Nothing here ties the two together or requires
        ''' either one to be set.
        ''' </summary>
        Private editGUIDField As String
        
        Private machineGUIDField As String
        
        Private ticketNumField As String
        
        Private titleField As String
        
        Private ticketDescField As String
        
        Private assignedToField As String
        
        ''' <summary>
        ''' dateUpdate and dateCreated are Date values here, while stMachine and stAttachments keep
        ''' same-named fields as Strings. Copying between them needs a conversion, and with Option
        ''' Strict Off an unparsable string such as "n/a" fails only at run time with
        ''' InvalidCastException.
        ''' </summary>
        Private dateUpdateField As Date
        
        Private dateCreatedField As Date
        
        Private submitterGUIDField As String
        
        Private initProblemGUIDField As String
        
        Private problemTypeGUIDField As String
        
        Private problemSubTypeGUIDField As String
        
        Private materialBeingCutField As String
        
        Private trainedByGUIDField As String
        
        Private priorityGUIDField As String
        
        Private ticketsStatusGUIDField As String
        
        ''' <summary>
        ''' checkedOutBy and checkedOutDateTime are independent, so one can be set while the other
        ''' stays Nothing.
        ''' </summary>
        Private checkedOutByField As String
        
        ''' <summary>
        ''' checkedOutDateTime is a String, so its text passes through as-is. No parsing or format
        ''' check happens, and any format rule belongs to the code that fills it.
        ''' </summary>
        Private checkedOutDateTimeField As String
        
        Private rmaField As String
        
        Private salesOrderNumField As String
        
        Private osGUIDField As String
        
        Private cadGUIDField As String
        
        Private camGUIDField As String
        
        ''' <summary>
        ''' escalationLevel is text, so ordering compares characters: ordinally, "10" sorts before
        ''' "9" because '1' comes before '9'. Convert to a number first when levels must be
        ''' compared.
        ''' </summary>
        Private escalationLevelField As String
        
        Private custGUIDField As String
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        ''' <summary>
        ''' As in every record class here, the getter and setter only read and write the backing
        ''' field, so serializing and deserializing round-trips exactly the values held.
        ''' </summary>
        Public Property ticketGUID() As String
            Get
                Return Me.ticketGUIDField
            End Get
            Set
                Me.ticketGUIDField = value
            End Set
        End Property
        
        Public Property editGUID() As String
            Get
                Return Me.editGUIDField
            End Get
            Set
                Me.editGUIDField = value
            End Set
        End Property
        
        Public Property machineGUID() As String
            Get
                Return Me.machineGUIDField
            End Get
            Set
                Me.machineGUIDField = value
            End Set
        End Property
        
        Public Property ticketNum() As String
            Get
                Return Me.ticketNumField
            End Get
            Set
                Me.ticketNumField = value
            End Set
        End Property
        
        ''' <summary>
        ''' title is lowercase, so the element is named title, not Title, and the other side must
        ''' match that exact spelling.
        ''' </summary>
        Public Property title() As String
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = value
            End Set
        End Property
        
        Public Property ticketDesc() As String
            Get
                Return Me.ticketDescField
            End Get
            Set
                Me.ticketDescField = value
            End Set
        End Property
        
        Public Property assignedTo() As String
            Get
                Return Me.assignedToField
            End Get
            Set
                Me.assignedToField = value
            End Set
        End Property
        
        Public Property dateUpdate() As Date
            Get
                Return Me.dateUpdateField
            End Get
            Set
                Me.dateUpdateField = value
            End Set
        End Property
        
        Public Property dateCreated() As Date
            Get
                Return Me.dateCreatedField
            End Get
            Set
                Me.dateCreatedField = value
            End Set
        End Property
        
        Public Property submitterGUID() As String
            Get
                Return Me.submitterGUIDField
            End Get
            Set
                Me.submitterGUIDField = value
            End Set
        End Property
        
        Public Property initProblemGUID() As String
            Get
                Return Me.initProblemGUIDField
            End Get
            Set
                Me.initProblemGUIDField = value
            End Set
        End Property
        
        Public Property problemTypeGUID() As String
            Get
                Return Me.problemTypeGUIDField
            End Get
            Set
                Me.problemTypeGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' ProblemSubTypeGUID is capitalised, although its field and its neighbour problemTypeGUID
        ''' are not. The element therefore appears as ProblemSubTypeGUID, and recasing the property
        ''' would change the wire name.
        ''' </summary>
        Public Property ProblemSubTypeGUID() As String
            Get
                Return Me.problemSubTypeGUIDField
            End Get
            Set
                Me.problemSubTypeGUIDField = value
            End Set
        End Property
        
        Public Property materialBeingCut() As String
            Get
                Return Me.materialBeingCutField
            End Get
            Set
                Me.materialBeingCutField = value
            End Set
        End Property
        
        Public Property trainedByGUID() As String
            Get
                Return Me.trainedByGUIDField
            End Get
            Set
                Me.trainedByGUIDField = value
            End Set
        End Property
        
        Public Property priorityGUID() As String
            Get
                Return Me.priorityGUIDField
            End Get
            Set
                Me.priorityGUIDField = value
            End Set
        End Property
        
        Public Property ticketsStatusGUID() As String
            Get
                Return Me.ticketsStatusGUIDField
            End Get
            Set
                Me.ticketsStatusGUIDField = value
            End Set
        End Property
        
        Public Property checkedOutBy() As String
            Get
                Return Me.checkedOutByField
            End Get
            Set
                Me.checkedOutByField = value
            End Set
        End Property
        
        Public Property checkedOutDateTime() As String
            Get
                Return Me.checkedOutDateTimeField
            End Get
            Set
                Me.checkedOutDateTimeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' rma and salesOrderNum are plain text. Empty and Nothing are both accepted; only Nothing
        ''' causes the element to be left out.
        ''' </summary>
        Public Property rma() As String
            Get
                Return Me.rmaField
            End Get
            Set
                Me.rmaField = value
            End Set
        End Property
        
        Public Property salesOrderNum() As String
            Get
                Return Me.salesOrderNumField
            End Get
            Set
                Me.salesOrderNumField = value
            End Set
        End Property
        
        Public Property osGUID() As String
            Get
                Return Me.osGUIDField
            End Get
            Set
                Me.osGUIDField = value
            End Set
        End Property
        
        Public Property cadGUID() As String
            Get
                Return Me.cadGUIDField
            End Get
            Set
                Me.cadGUIDField = value
            End Set
        End Property
        
        Public Property camGUID() As String
            Get
                Return Me.camGUIDField
            End Get
            Set
                Me.camGUIDField = value
            End Set
        End Property
        
        Public Property escalationLevel() As String
            Get
                Return Me.escalationLevelField
            End Get
            Set
                Me.escalationLevelField = value
            End Set
        End Property
        
        Public Property custGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set
                Me.custGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean defaults to False, so a record whose ReturnStatus was never filled in reads the
        ''' same as one explicitly set to False.
        ''' </summary>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class stRemoteAuth
        
        ''' <summary>
        ''' Holds one remote authorization record: a key, a customer identifier, a serial string,
        ''' three activity flags, three Date values, a day count and the outcome trio.
        ''' </summary>
        Private primGUIDField As String
        
        Private custGUIDField As String
        
        Private serialField As String
        
        ''' <summary>
        ''' Active, Exists and PermAuth are separate Booleans with no rule joining them. For
        ''' example, Active = False with PermAuth = True is stored as given.
        ''' </summary>
        Private activeField As Boolean
        
        Private createdOnField As Date
        
        ''' <summary>
        ''' DeActivateDate defaults to Date.MinValue when never set and is still serialized, so a
        ''' receiver sees that value rather than a missing element.
        ''' </summary>
        Private deActivateDateField As Date
        
        Private existsField As Boolean
        
        Private permAuthField As Boolean
        
        ''' <summary>
        ''' DaysLeft is not computed from DeActivateDate and SystemDate; all three are set
        ''' independently. DaysLeft = 5 alongside a SystemDate equal to DeActivateDate is accepted,
        ''' and any Integer, including a negative one, is stored.
        ''' </summary>
        Private daysLeftField As Integer
        
        ''' <summary>
        ''' SystemDate is just another stored Date. Nothing in this class reads the clock, so it
        ''' holds whatever time the filler supplied.
        ''' </summary>
        Private systemDateField As Date
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property custGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set
                Me.custGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Serial is a String, so leading zeros survive: "00123" stays "00123", where a numeric
        ''' type would drop them.
        ''' </summary>
        Public Property Serial() As String
            Get
                Return Me.serialField
            End Get
            Set
                Me.serialField = value
            End Set
        End Property
        
        Public Property Active() As Boolean
            Get
                Return Me.activeField
            End Get
            Set
                Me.activeField = value
            End Set
        End Property
        
        Public Property CreatedOn() As Date
            Get
                Return Me.createdOnField
            End Get
            Set
                Me.createdOnField = value
            End Set
        End Property
        
        Public Property DeActivateDate() As Date
            Get
                Return Me.deActivateDateField
            End Get
            Set
                Me.deActivateDateField = value
            End Set
        End Property
        
        Public Property Exists() As Boolean
            Get
                Return Me.existsField
            End Get
            Set
                Me.existsField = value
            End Set
        End Property
        
        Public Property PermAuth() As Boolean
            Get
                Return Me.permAuthField
            End Get
            Set
                Me.permAuthField = value
            End Set
        End Property
        
        Public Property DaysLeft() As Integer
            Get
                Return Me.daysLeftField
            End Get
            Set
                Me.daysLeftField = value
            End Set
        End Property
        
        Public Property SystemDate() As Date
            Get
                Return Me.systemDateField
            End Get
            Set
                Me.systemDateField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class stCustomer
        
        ''' <summary>
        ''' Holds one customer record: a key, name, company and contact text, a mailing address,
        ''' notes, a text status, two text date stamps, a Date pair for a support period and the
        ''' outcome trio.
        ''' </summary>
        Private custGUIDField As String
        
        Private firstNameField As String
        
        Private lastNameField As String
        
        Private companyField As String
        
        Private emailField As String
        
        Private phone1Field As String
        
        Private faxField As String
        
        Private addr1Field As String
        
        Private addr2Field As String
        
        Private cityField As String
        
        Private stateField As String
        
        Private zipField As String
        
        ''' <summary>
        ''' additionalcontacts is a single String. Any list inside it keeps whatever layout the
        ''' filler chose, and nothing here splits or checks it.
        ''' </summary>
        Private additionalcontactsField As String
        
        Private notesField As String
        
        ''' <summary>
        ''' Status is a String here but a Boolean in stProjects. With Option Strict Off, assigning
        ''' this text to a Boolean compiles: "True" converts, while "Active" throws
        ''' InvalidCastException at run time.
        ''' </summary>
        Private statusField As String
        
        ''' <summary>
        ''' datecreated and dateupdated are Strings, not Dates, so their text is carried as-is.
        ''' Unlike the Date fields, they are omitted from the XML when Nothing.
        ''' </summary>
        Private datecreatedField As String
        
        Private dateupdatedField As String
        
        ''' <summary>
        ''' srvcPhoneSuppStart and srvcPhoneSuppEnd are independent, so a start later than the end
        ''' is accepted. Either one stays Date.MinValue if unset.
        ''' </summary>
        Private srvcPhoneSuppStartField As Date
        
        Private srvcPhoneSuppEndField As Date
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property custGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set
                Me.custGUIDField = value
            End Set
        End Property
        
        Public Property firstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                ' Values are stored exactly, with no trimming or case change, so leading or
                ' trailing spaces reach the XML unchanged.
                Me.firstNameField = value
            End Set
        End Property
        
        Public Property lastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property
        
        Public Property company() As String
            Get
                Return Me.companyField
            End Get
            Set
                Me.companyField = value
            End Set
        End Property
        
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        Public Property phone1() As String
            Get
                Return Me.phone1Field
            End Get
            Set
                Me.phone1Field = value
            End Set
        End Property
        
        Public Property fax() As String
            Get
                Return Me.faxField
            End Get
            Set
                Me.faxField = value
            End Set
        End Property
        
        Public Property addr1() As String
            Get
                Return Me.addr1Field
            End Get
            Set
                Me.addr1Field = value
            End Set
        End Property
        
        Public Property addr2() As String
            Get
                Return Me.addr2Field
            End Get
            Set
                Me.addr2Field = value
            End Set
        End Property
        
        Public Property city() As String
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        Public Property state() As String
            Get
                Return Me.stateField
            End Get
            Set
                Me.stateField = value
            End Set
        End Property
        
        Public Property zip() As String
            Get
                Return Me.zipField
            End Get
            Set
                Me.zipField = value
            End Set
        End Property
        
        Public Property additionalcontacts() As String
            Get
                Return Me.additionalcontactsField
            End Get
            Set
                Me.additionalcontactsField = value
            End Set
        End Property
        
        Public Property notes() As String
            Get
                Return Me.notesField
            End Get
            Set
                Me.notesField = value
            End Set
        End Property
        
        Public Property Status() As String
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property datecreated() As String
            Get
                Return Me.datecreatedField
            End Get
            Set
                Me.datecreatedField = value
            End Set
        End Property
        
        Public Property dateupdated() As String
            Get
                Return Me.dateupdatedField
            End Get
            Set
                Me.dateupdatedField = value
            End Set
        End Property
        
        Public Property srvcPhoneSuppStart() As Date
            Get
                Return Me.srvcPhoneSuppStartField
            End Get
            Set
                Me.srvcPhoneSuppStartField = value
            End Set
        End Property
        
        Public Property srvcPhoneSuppEnd() As Date
            Get
                Return Me.srvcPhoneSuppEndField
            End Get
            Set
                Me.srvcPhoneSuppEndField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class stLocations
        
        ''' <summary>
        ''' Holds one address record tied to a customer identifier, with a Boolean that marks it
        ''' primary and the outcome trio.
        ''' </summary>
        Private primGUIDField As String
        
        Private custGUIDField As String
        
        Private address1Field As String
        
        Private address2Field As String
        
        Private cityField As String
        
        Private stateField As String
        
        ''' <summary>
        ''' country exists here but not among the address fields of stCustomer or stMachine, so
        ''' mapping from this type to those has no place to keep it.
        ''' </summary>
        Private countryField As String
        
        Private zipField As String
        
        Private notesField As String
        
        ''' <summary>
        ''' PrimaryLoc is stored per record. Nothing here stops several records with the same
        ''' custGUID from all being True, or all False.
        ''' </summary>
        Private primaryLocField As Boolean
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set
                Me.primGUIDField = value
            End Set
        End Property
        
        Public Property custGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set
                Me.custGUIDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Address1, City, State and Zip are capitalised here, while stCustomer and stMachine use
        ''' addr1, city, state and zip. The element names differ, so these types are not
        ''' interchangeable on the wire even though they hold similar text.
        ''' </summary>
        Public Property Address1() As String
            Get
                Return Me.address1Field
            End Get
            Set
                Me.address1Field = value
            End Set
        End Property
        
        Public Property Address2() As String
            Get
                Return Me.address2Field
            End Get
            Set
                Me.address2Field = value
            End Set
        End Property
        
        Public Property City() As String
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        Public Property State() As String
            Get
                Return Me.stateField
            End Get
            Set
                Me.stateField = value
            End Set
        End Property
        
        Public Property Country() As String
            Get
                Return Me.countryField
            End Get
            Set
                Me.countryField = value
            End Set
        End Property
        
        Public Property Zip() As String
            Get
                Return Me.zipField
            End Get
            Set
                Me.zipField = value
            End Set
        End Property
        
        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set
                Me.notesField = value
            End Set
        End Property
        
        Public Property PrimaryLoc() As Boolean
            Get
                Return Me.primaryLocField
            End Get
            Set
                Me.primaryLocField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class stMachine
        
        ''' <summary>
        ''' Holds one machine record: identity and type strings, controller details, a ship-to
        ''' address, warranty and discount periods, and build, ship and port milestones. Each
        ''' milestone has an estimated Date, an actual Date and a Boolean flag. The record ends with
        ''' the outcome trio.
        ''' </summary>
        Private machineGUIDField As String
        
        Private custGUIDField As String
        
        Private machineTypeField As String
        
        Private serialNumField As String
        
        ''' <summary>
        ''' The warranty start and end are not ordered by this class, so an end before the start is
        ''' accepted, and an unset end stays Date.MinValue.
        ''' </summary>
        Private warrantyStartDateField As Date
        
        Private warrantyEndDateField As Date
        
        Private controlTypeField As String
        
        Private controlSerialNumField As String
        
        ''' <summary>
        ''' lansatorSoftware is a String while Software is a Boolean. The two are stored separately
        ''' and nothing keeps them in step.
        ''' </summary>
        Private lansatorSoftwareField As String
        
        ''' <summary>
        ''' pathToPictures is carried as text only. This class neither checks that the path exists
        ''' nor touches the file system.
        ''' </summary>
        Private pathToPicturesField As String
        
        Private addr1Field As String
        
        Private addr2Field As String
        
        Private cityField As String
        
        Private stateField As String
        
        Private zipField As String
        
        Private shipToNumberField As String
        
        ''' <summary>
        ''' dateCreated and dateUpdate are Strings here, unlike the Date fields of the same names in
        ''' stTicketData, so values copied between the two types need converting.
        ''' </summary>
        Private dateCreatedField As String
        
        Private dateUpdateField As String
        
        Private partsWarrStartDateField As Date
        
        Private partsWarrEndDateField As Date
        
        ''' <summary>
        ''' partsDiscPct is text, so arithmetic needs parsing first: Double.Parse("15") gives 15,
        ''' while Double.Parse("15%") throws FormatException under the default number styles.
        ''' </summary>
        Private partsDiscPctField As String
        
        Private partsDiscStartDateField As Date
        
        Private partsDiscEndDateField As Date
        
        Private softwareField As Boolean
        
        ''' <summary>
        ''' Estimated and actual build dates are kept separately, and the actual one stays
        ''' Date.MinValue until set. ActBuildCompDate &lt; EstimateBuildCompDate is therefore True
        ''' for an unset actual value, since Date.MinValue is earlier than any set date.
        ''' </summary>
        Private estimateBuildCompDateField As Date
        
        Private actBuildCompDateField As Date
        
        ''' <summary>
        ''' InAssembly, Shipped and MachineInPort are not derived from the dates. Shipped = True
        ''' with ActShipDate still at Date.MinValue is a valid object here.
        ''' </summary>
        Private inAssemblyField As Boolean
        
        Private estimatedShipDateField As Date
        
        Private actShipDateField As Date
        
        Private shippedField As Boolean
        
        ''' <summary>
        ''' MachineInPortDate and ActMachineInPortDate follow the same estimated/actual pairing as
        ''' the build and ship dates, with no ordering check between them.
        ''' </summary>
        Private machineInPortDateField As Date
        
        Private actMachineInPortDateField As Date
        
        Private machineInPortField As Boolean
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property machineGUID() As String
            Get
                Return Me.machineGUIDField
            End Get
            Set
                Me.machineGUIDField = value
            End Set
        End Property
        
        Public Property custGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set
                Me.custGUIDField = value
            End Set
        End Property
        
        Public Property machineType() As String
            Get
                Return Me.machineTypeField
            End Get
            Set
                Me.machineTypeField = value
            End Set
        End Property
        
        Public Property serialNum() As String
            Get
                Return Me.serialNumField
            End Get
            Set
                Me.serialNumField = value
            End Set
        End Property
        
        Public Property warrantyStartDate() As Date
            Get
                Return Me.warrantyStartDateField
            End Get
            Set
                Me.warrantyStartDateField = value
            End Set
        End Property
        
        Public Property warrantyEndDate() As Date
            Get
                Return Me.warrantyEndDateField
            End Get
            Set
                Me.warrantyEndDateField = value
            End Set
        End Property
        
        Public Property controlType() As String
            Get
                Return Me.controlTypeField
            End Get
            Set
                Me.controlTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' ControlSerialNum is capitalised while its neighbour controlType is not, and the element
        ''' names follow that casing exactly.
        ''' </summary>
        Public Property ControlSerialNum() As String
            Get
                Return Me.controlSerialNumField
            End Get
            Set
                Me.controlSerialNumField = value
            End Set
        End Property
        
        Public Property lansatorSoftware() As String
            Get
                Return Me.lansatorSoftwareField
            End Get
            Set
                Me.lansatorSoftwareField = value
            End Set
        End Property
        
        Public Property pathToPictures() As String
            Get
                Return Me.pathToPicturesField
            End Get
            Set
                Me.pathToPicturesField = value
            End Set
        End Property
        
        Public Property addr1() As String
            Get
                Return Me.addr1Field
            End Get
            Set
                Me.addr1Field = value
            End Set
        End Property
        
        Public Property addr2() As String
            Get
                Return Me.addr2Field
            End Get
            Set
                Me.addr2Field = value
            End Set
        End Property
        
        Public Property city() As String
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        Public Property state() As String
            Get
                Return Me.stateField
            End Get
            Set
                Me.stateField = value
            End Set
        End Property
        
        Public Property zip() As String
            Get
                Return Me.zipField
            End Get
            Set
                Me.zipField = value
            End Set
        End Property
        
        Public Property shipToNumber() As String
            Get
                Return Me.shipToNumberField
            End Get
            Set
                Me.shipToNumberField = value
            End Set
        End Property
        
        Public Property dateCreated() As String
            Get
                Return Me.dateCreatedField
            End Get
            Set
                Me.dateCreatedField = value
            End Set
        End Property
        
        Public Property dateUpdate() As String
            Get
                Return Me.dateUpdateField
            End Get
            Set
                Me.dateUpdateField = value
            End Set
        End Property
        
        Public Property partsWarrStartDate() As Date
            Get
                Return Me.partsWarrStartDateField
            End Get
            Set
                Me.partsWarrStartDateField = value
            End Set
        End Property
        
        Public Property partsWarrEndDate() As Date
            Get
                Return Me.partsWarrEndDateField
            End Get
            Set
                Me.partsWarrEndDateField = value
            End Set
        End Property
        
        Public Property partsDiscPct() As String
            Get
                Return Me.partsDiscPctField
            End Get
            Set
                Me.partsDiscPctField = value
            End Set
        End Property
        
        Public Property partsDiscStartDate() As Date
            Get
                Return Me.partsDiscStartDateField
            End Get
            Set
                Me.partsDiscStartDateField = value
            End Set
        End Property
        
        Public Property partsDiscEndDate() As Date
            Get
                Return Me.partsDiscEndDateField
            End Get
            Set
                Me.partsDiscEndDateField = value
            End Set
        End Property
        
        Public Property Software() As Boolean
            Get
                Return Me.softwareField
            End Get
            Set
                Me.softwareField = value
            End Set
        End Property
        
        Public Property EstimateBuildCompDate() As Date
            Get
                Return Me.estimateBuildCompDateField
            End Get
            Set
                Me.estimateBuildCompDateField = value
            End Set
        End Property
        
        Public Property ActBuildCompDate() As Date
            Get
                Return Me.actBuildCompDateField
            End Get
            Set
                Me.actBuildCompDateField = value
            End Set
        End Property
        
        Public Property InAssembly() As Boolean
            Get
                Return Me.inAssemblyField
            End Get
            Set
                Me.inAssemblyField = value
            End Set
        End Property
        
        Public Property EstimatedShipDate() As Date
            Get
                Return Me.estimatedShipDateField
            End Get
            Set
                Me.estimatedShipDateField = value
            End Set
        End Property
        
        Public Property ActShipDate() As Date
            Get
                Return Me.actShipDateField
            End Get
            Set
                Me.actShipDateField = value
            End Set
        End Property
        
        Public Property Shipped() As Boolean
            Get
                Return Me.shippedField
            End Get
            Set
                Me.shippedField = value
            End Set
        End Property
        
        Public Property MachineInPortDate() As Date
            Get
                Return Me.machineInPortDateField
            End Get
            Set
                Me.machineInPortDateField = value
            End Set
        End Property
        
        Public Property ActMachineInPortDate() As Date
            Get
                Return Me.actMachineInPortDateField
            End Get
            Set
                Me.actMachineInPortDateField = value
            End Set
        End Property
        
        Public Property MachineInPort() As Boolean
            Get
                Return Me.machineInPortField
            End Get
            Set
                Me.machineInPortField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class stAttachments
        
        ''' <summary>
        ''' Holds one file attachment: identifiers, path and name text, a text creation stamp, the
        ''' raw file bytes and the outcome trio.
        ''' </summary>
        Private attachmentGUIDField As String
        
        ''' <summary>
        ''' ticketGUID links an attachment to a ticket only by string value. Nothing here verifies
        ''' that such a ticket exists.
        ''' </summary>
        Private ticketGUIDField As String
        
        ''' <summary>
        ''' attachmentPath and attachmentName are stored separately. Nothing here joins them into a
        ''' full path or checks separators.
        ''' </summary>
        Private attachmentPathField As String
        
        Private attachmentNameField As String
        
        Private dateCreatedField As String
        
        ''' <summary>
        ''' The array is held by reference because the setter does not copy it. Changing the
        ''' caller's array after assignment changes what gets serialized.
        ''' </summary>
        Private fileDataField As Byte()
        
        Private returnStatusField As Boolean
        
        Private returnStatusMessageField As String
        
        Private returnValueField As Integer
        
        Public Property attachmentGUID() As String
            Get
                Return Me.attachmentGUIDField
            End Get
            Set
                Me.attachmentGUIDField = value
            End Set
        End Property
        
        Public Property ticketGUID() As String
            Get
                Return Me.ticketGUIDField
            End Get
            Set
                Me.ticketGUIDField = value
            End Set
        End Property
        
        Public Property attachmentPath() As String
            Get
                Return Me.attachmentPathField
            End Get
            Set
                Me.attachmentPathField = value
            End Set
        End Property
        
        Public Property attachmentName() As String
            Get
                Return Me.attachmentNameField
            End Get
            Set
                Me.attachmentNameField = value
            End Set
        End Property
        
        Public Property dateCreated() As String
            Get
                Return Me.dateCreatedField
            End Get
            Set
                Me.dateCreatedField = value
            End Set
        End Property
        
        ''' <summary>
        ''' base64Binary makes XmlSerializer write the bytes as base64 text, four characters for
        ''' every three bytes, rounded up. For example, 3 bytes become 4 characters and 10 bytes
        ''' become 16, so messages grow by about a third. A Nothing array leaves the element out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property FileData() As Byte()
            Get
                ' The getter hands out the same array instance, so a reader that modifies it
                ' alters this object's data as well.
                Return Me.fileDataField
            End Get
            Set
                Me.fileDataField = value
            End Set
        End Property
        
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set
                Me.returnStatusField = value
            End Set
        End Property
        
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set
                Me.returnStatusMessageField = value
            End Set
        End Property
        
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set
                Me.returnValueField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class DynamicSearchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Carries the outcome of one asynchronous call: the base class holds the error, cancel
        ''' flag and user state, and this array holds the raw results, whose first slot is the
        ''' reply.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend limits construction to the same assembly. The caller supplies the results array,
        ''' the exception (Nothing on success), the cancel flag and a state object that identifies
        ''' the call.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base constructor stores exception, cancelled and userState, so that Error,
            ' Cancelled and UserState report them and RaiseExceptionIfNecessary can act on them.
            MyBase.New(exception, cancelled, userState)
            ' The array is kept by reference, not copied, so later changes to it by its owner are
            ' visible through Result.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Result is computed on every read and nothing is cached, so each read repeats both the
        ''' check and the cast.
        ''' </summary>
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' RaiseExceptionIfNecessary throws TargetInvocationException wrapping Error when
                ' an error was recorded, and InvalidOperationException when the call was
                ' cancelled. Placing it before the cast stops a failed call from being read as if
                ' it had a reply.
                Me.RaiseExceptionIfNecessary
                ' Only slot 0 is read. A Nothing element returns Nothing, and an element of
                ' another type throws InvalidCastException. A Nothing array throws
                ' NullReferenceException, and an empty one throws IndexOutOfRangeException.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class GetTickets_OpenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same layout as the search completion type. Result is typed as ReturnValue, not
        ''' stTicketData, so the open-ticket reply arrives in whatever shape that type defines.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' If slot 0 holds a value of another type, the error check above has already
                ' passed, so the caller sees an InvalidCastException rather than a service error.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class GetTickets_ClosedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Differs from the open-ticket type only in its name. Reading Result on a cancelled call
        ''' throws InvalidOperationException rather than returning Nothing.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                ' Every read after a recorded error throws again, so a handler that reads Result
                ' twice meets two exceptions unless it checks Error first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class GetTickets_ActiveCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Checking Cancelled and Error before reading Result lets a handler branch on failure
        ''' without catching the exceptions that Result would raise.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class GetTickets_CheckedOutCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same pattern for checked-out tickets. The reply is whatever object sits in slot 0, cast
        ''' to ReturnValue.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing reply passes this cast and comes back as Nothing, so callers must test
                ' for it before using members of the result.
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class GetAttachmentCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Result is ReturnValue, not stAttachments, so any attachment data comes back in that
        ''' type's shape rather than as an attachment record.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class InsertAttachmentCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The insert completion exposes the same ReturnValue-typed Result, so success data and
        ''' failure detail must be read from that object after the exception check passes.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class DeleteAttachmentCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Delete completions follow the identical error-then-cast order. A cancelled delete raises
        ''' InvalidOperationException on Result, and nothing here reports whether anything was
        ''' removed.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class DoesFileExistCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Result is ReturnValue, not Boolean, so the existence answer must be read from inside
        ''' that object.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ReturnValue
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ReturnValue)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class InsertMachineCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Unlike the types above, Result here is stMachine. No exception only means the call
        ''' completed without a recorded error or cancellation; the record's own ReturnStatus,
        ''' ReturnStatusMessage and ReturnValue still need checking.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As stMachine
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing slot 0 yields a Nothing stMachine, and reading ReturnStatus on it
                ' would throw NullReferenceException.
                Return CType(Me.results(0),stMachine)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class UpdateMachineCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same shape as the insert type. The two share no common type that exposes Result, so code
        ''' handling both must read each type's Result separately.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As stMachine
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast runs only after the exception check, so a failed or cancelled update
                ' never reaches it; a stMachine is returned only for a completed call.
                Return CType(Me.results(0),stMachine)
            End Get
        End Property
    End Class
End Namespace
