' Defines nine plain data classes whose instances are turned into XML and back by XmlSerializer,
' as their Xml serialization attributes show. Each class is a set of private backing fields behind
' public read-write properties with no logic of their own. The serializer reads and writes only
' those public properties, so the property names, their letter case, their types and the
' type-level XML namespace together form the contract with the other side. Every class ends with
' the same ReturnStatus, ReturnStatusMessage and ReturnValue trio, so one object carries both a
' record and the outcome reported with it. No class validates, normalizes or cross-checks its
' values; that is left to the code that fills and reads them.
Namespace TorraRex

    ''' <summary>
    ''' Serializable lets the runtime formatters copy instances by their private fields, so field
    ''' names matter there even though XML ignores them. XmlTypeAttribute places the type in a fixed
    ''' XML namespace that must match the peer exactly; if the two sides differ, incoming elements
    ''' do not map and every property keeps its default. DebuggerStepThrough makes the debugger step
    ''' over these trivial bodies, and DesignerCategory code opens the file in the code editor
    ''' rather than a designer. The same four attributes sit on every class below, so a change to
    ''' one usually belongs on all nine.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Class stANESTSerial

        ''' <summary>
        ''' Held as a String rather than a Guid, so no format is checked: any text, an empty string
        ''' or Nothing passes through unchanged. When the value is Nothing, XmlSerializer leaves the
        ''' element out entirely, and on reading a missing element leaves this field as Nothing, so
        ''' callers must treat Nothing and a real identifier as distinct cases.
        ''' </summary>
        Private primGUIDField As String

        ''' <summary>
        ''' Plain text with no length or pattern check; two instances may carry the same serial
        ''' number, because nothing in this class enforces uniqueness.
        ''' </summary>
        Private anestSerialNumField As String

        Private notesField As String

        ''' <summary>
        ''' Date is a value type, so an instance that never had this set holds Date.MinValue rather
        ''' than Nothing, and XmlSerializer still writes that value out as an element. A reader
        ''' therefore cannot tell "not set" apart from a genuine minimum date without an agreed
        ''' convention.
        ''' </summary>
        Private dateCreatedField As Date

        Private createdByField As String

        ''' <summary>
        ''' Defaults to False on a new instance and whenever the element is absent from incoming
        ''' XML, so False also means "not reported".
        ''' </summary>
        Private lostField As Boolean

        Private custGUIDField As String

        ''' <summary>
        ''' Independent Boolean; nothing ties it to any other field of the record, and it defaults
        ''' to False like Lost.
        ''' </summary>
        Private advancedNestField As Boolean

        ''' <summary>
        ''' Same Date.MinValue default as DateCreated; no check keeps it on or after DateCreated, so
        ''' any ordering rule must be enforced by callers.
        ''' </summary>
        Private shipDateField As Date

        ''' <summary>
        ''' Backs the RCIMSerial property further down. XmlSerializer names the element after the
        ''' property, so renaming this field does not change the XML, but the Serializable-based
        ''' formatters record field names, so renaming it breaks binary data written before the
        ''' rename.
        ''' </summary>
        Private rSELTEVIASerialField As String

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        ''' <summary>
        ''' Each property in this class is a direct pass-through to its field, with no checks or
        ''' side effects. The property name, with its exact letter case, becomes the XML element
        ''' name, so renaming or recasing a property silently stops values arriving from a peer that
        ''' still uses the old name. XmlSerializer also needs both Get and Set to include a
        ''' property, so making one read-only drops it from the XML.
        ''' </summary>
        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set(ByVal value As String)
                ' Stores the value as given; assigning Nothing is accepted and later causes the
                ' element to be omitted on serialization.
                Me.primGUIDField = value
            End Set
        End Property

        Public Property anestSerialNum() As String
            Get
                Return Me.anestSerialNumField
            End Get
            Set(ByVal value As String)
                Me.anestSerialNumField = value
            End Set
        End Property

        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set(ByVal value As String)
                Me.notesField = value
            End Set
        End Property

        Public Property DateCreated() As Date
            Get
                Return Me.dateCreatedField
            End Get
            Set(ByVal value As Date)
                Me.dateCreatedField = value
            End Set
        End Property

        Public Property CreatedBy() As String
            Get
                Return Me.createdByField
            End Get
            Set(ByVal value As String)
                Me.createdByField = value
            End Set
        End Property

        Public Property Lost() As Boolean
            Get
                Return Me.lostField
            End Get
            Set(ByVal value As Boolean)
                Me.lostField = value
            End Set
        End Property

        Public Property CustGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set(ByVal value As String)
                Me.custGUIDField = value
            End Set
        End Property

        Public Property AdvancedNest() As Boolean
            Get
                Return Me.advancedNestField
            End Get
            Set(ByVal value As Boolean)
                Me.advancedNestField = value
            End Set
        End Property

        Public Property ShipDate() As Date
            Get
                Return Me.shipDateField
            End Get
            Set(ByVal value As Date)
                Me.shipDateField = value
            End Set
        End Property

        ''' <summary>
        ''' The XML element is named RCIMSerial, after this property, while reads and writes go to
        ''' rSELTEVIASerialField; a search for the element name will not find the field, and a
        ''' search for the field name will not find the element.
        ''' </summary>
        Public Property RCIMSerial() As String
            Get
                Return Me.rSELTEVIASerialField
            End Get
            Set(ByVal value As String)
                Me.rSELTEVIASerialField = value
            End Set
        End Property

        ''' <summary>
        ''' This and the next two properties appear with the same names and types in every class in
        ''' this file. No code in this file sets them, so they hold whatever the sender supplied,
        ''' and they fall back to False, Nothing and 0 when their elements are missing.
        ''' </summary>
        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(ByVal value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        ''' <summary>
        ''' Free text that sits alongside ReturnStatus; nothing here keeps the two consistent, so a
        ''' False status may come with an empty or Nothing message.
        ''' </summary>
        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(ByVal value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        ''' <summary>
        ''' Maps to a 32-bit XML integer; incoming XML with a value outside the Integer range makes
        ''' deserialization of the whole object fail rather than truncating this field.
        ''' </summary>
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(ByVal value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Carries one row of eight generic text columns plus an identifier and a status, with the same
    ''' attributes and the same result trio as the other classes. Which value belongs in which
    ''' column is not defined here, so the meaning of col_A through col_H is fixed only by the code
    ''' that fills and reads them.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Class stOSL

        ''' <summary>
        ''' Text identifier with no format check, so Nothing or an empty string passes through
        ''' unchanged.
        ''' </summary>
        Private primGUIDField As String

        ''' <summary>
        ''' All eight col_ fields are Strings, so numbers or dates placed in them arrive as text and
        ''' must be parsed by the reader.
        ''' </summary>
        Private col_AField As String

        Private col_BField As String

        Private col_CField As String

        Private col_DField As String

        Private col_EField As String

        Private col_FField As String

        Private col_GField As String

        Private col_HField As String

        ''' <summary>
        ''' Status is free text and separate from the Boolean ReturnStatus; neither is derived from
        ''' the other.
        ''' </summary>
        Private statusField As String

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set(ByVal value As String)
                Me.primGUIDField = value
            End Set
        End Property

        ''' <summary>
        ''' The XML element names are col_A to col_H exactly as written, underscore and case
        ''' included, so a peer using another spelling leaves the matching property as Nothing.
        ''' </summary>
        Public Property col_A() As String
            Get
                Return Me.col_AField
            End Get
            Set(ByVal value As String)
                Me.col_AField = value
            End Set
        End Property

        Public Property col_B() As String
            Get
                Return Me.col_BField
            End Get
            Set(ByVal value As String)
                Me.col_BField = value
            End Set
        End Property

        Public Property col_C() As String
            Get
                Return Me.col_CField
            End Get
            Set(ByVal value As String)
                Me.col_CField = value
            End Set
        End Property

        Public Property col_D() As String
            Get
                Return Me.col_DField
            End Get
            Set(ByVal value As String)
                Me.col_DField = value
            End Set
        End Property

        Public Property col_E() As String
            Get
                Return Me.col_EField
            End Get
            Set(ByVal value As String)
                Me.col_EField = value
            End Set
        End Property

        Public Property col_F() As String
            Get
                Return Me.col_FField
            End Get
            Set(ByVal value As String)
                Me.col_FField = value
            End Set
        End Property

        Public Property col_G() As String
            Get
                Return Me.col_GField
            End Get
            Set(ByVal value As String)
                Me.col_GField = value
            End Set
        End Property

        Public Property col_H() As String
            Get
                Return Me.col_HField
            End Get
            Set(ByVal value As String)
                Me.col_HField = value
            End Set
        End Property

        ''' <summary>
        ''' Any text is accepted, including Nothing, which drops the element from the XML output.
        ''' </summary>
        Public Property Status() As String
            Get
                Return Me.statusField
            End Get
            Set(ByVal value As String)
                Me.statusField = value
            End Set
        End Property

        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(ByVal value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(ByVal value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        ''' <summary>
        ''' Same Integer range rule as the other ReturnValue properties: an out-of-range incoming
        ''' value fails the whole deserialization.
        ''' </summary>
        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(ByVal value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds one knowledge-base entry made of title, problem and solution text, plus creation and
    ''' edit stamps, a numeric identifier and the shared result trio. It sits alongside the String
    ''' primGUID identifier, so a record can be keyed either way; nothing here keeps the two in
    ''' step.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Class stKB

        ''' <summary>
        ''' Text key alongside the numeric KBID; both can be set independently and nothing checks
        ''' that they refer to the same entry.
        ''' </summary>
        Private primGUIDField As String

        Private kBTitleField As String

        ''' <summary>
        ''' Problem and solution are unbounded Strings; no length limit is applied here, so any
        ''' limit comes from elsewhere.
        ''' </summary>
        Private kBProblemField As String

        Private kBSolutionField As String

        ''' <summary>
        ''' CreatedOn and EditedOn are both Date values, so an entry that was never edited still
        ''' carries Date.MinValue in EditedOn rather than an absent value.
        ''' </summary>
        Private createdOnField As Date

        Private createdByField As String

        Private editedOnField As Date

        Private editedByField As String

        ''' <summary>
        ''' Long, so this maps to a 64-bit XML integer, wider than the Integer ReturnValue; a value
        ''' above the Integer range fits here but would not fit in ReturnValue.
        ''' </summary>
        Private kBIDField As Long

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set(ByVal value As String)
                Me.primGUIDField = value
            End Set
        End Property

        ''' <summary>
        ''' The property is spelled KBTitle while its field is kBTitleField; only the property
        ''' spelling reaches the XML.
        ''' </summary>
        Public Property KBTitle() As String
            Get
                Return Me.kBTitleField
            End Get
            Set(ByVal value As String)
                Me.kBTitleField = value
            End Set
        End Property

        Public Property KBProblem() As String
            Get
                Return Me.kBProblemField
            End Get
            Set(ByVal value As String)
                Me.kBProblemField = value
            End Set
        End Property

        Public Property KBSolution() As String
            Get
                Return Me.kBSolutionField
            End Get
            Set(ByVal value As String)
                Me.kBSolutionField = value
            End Set
        End Property

        Public Property CreatedOn() As Date
            Get
                Return Me.createdOnField
            End Get
            Set(ByVal value As Date)
                Me.createdOnField = value
            End Set
        End Property

        Public Property CreatedBy() As String
            Get
                Return Me.createdByField
            End Get
            Set(ByVal value As String)
                Me.createdByField = value
            End Set
        End Property

        Public Property EditedOn() As Date
            Get
                Return Me.editedOnField
            End Get
            Set(ByVal value As Date)
                Me.editedOnField = value
            End Set
        End Property

        Public Property EditedBy() As String
            Get
                Return Me.editedByField
            End Get
            Set(ByVal value As String)
                Me.editedByField = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to 0 on a new instance and when the element is missing, so 0 cannot be told
        ''' apart from "not supplied".
        ''' </summary>
        Public Property KBID() As Long
            Get
                Return Me.kBIDField
            End Get
            Set(ByVal value As Long)
                Me.kBIDField = value
            End Set
        End Property

        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(ByVal value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(ByVal value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(ByVal value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Describes one customer site: postal address, contact numbers, support and warranty windows,
    ''' a primary-location flag, audit stamps and the shared result trio. All address parts are free
    ''' text and every date is a non-nullable Date. The custGUID property here starts with a
    ''' lower-case c, while stANESTSerial, stAppointment and stLockSerial use CustGUID, so the XML
    ''' element names differ in case between these types.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Class stLocations

        ''' <summary>
        ''' Text identifier for the location itself, separate from custGUID, which links it to a
        ''' customer; neither is format-checked.
        ''' </summary>
        Private primGUIDField As String

        Private custGUIDField As String

        ''' <summary>
        ''' Address parts are separate Strings with no validation; State, Zip and Country are not
        ''' checked against each other.
        ''' </summary>
        Private addressField As String

        Private cityField As String

        Private stateField As String

        Private countryField As String

        Private zipField As String

        Private notesField As String

        ''' <summary>
        ''' A per-record flag only; nothing in this class stops several locations of one customer
        ''' from all being marked primary, or none.
        ''' </summary>
        Private primaryLocField As Boolean

        ''' <summary>
        ''' Support and warranty each use a start and end pair of Date values with no check that
        ''' start precedes end; unset values are Date.MinValue, so a zero-length window at the
        ''' minimum date is what an untouched record sends.
        ''' </summary>
        Private supportStartField As Date

        Private supportEndField As Date

        Private warrantyStartField As Date

        Private warrantyEndField As Date

        ''' <summary>
        ''' Phone and fax numbers are kept as text, so leading zeros, plus signs and separators
        ''' survive the round trip unchanged.
        ''' </summary>
        Private primPhoneField As String

        Private primFaxField As String

        Private phone2Field As String

        Private phone3Field As String

        Private createdByField As String

        ''' <summary>
        ''' CreatedOn and EditedOn are both Date here, unlike stAppointment, where CreatedOn is a
        ''' String.
        ''' </summary>
        Private createdOnField As Date

        Private editedByField As String

        Private editedOnField As Date

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set(ByVal value As String)
                Me.primGUIDField = value
            End Set
        End Property

        ''' <summary>
        ''' Lower-case custGUID is the element name for this type; code that copies values between
        ''' this class and ones using CustGUID must map the names by hand, since the XML names
        ''' differ.
        ''' </summary>
        Public Property custGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set(ByVal value As String)
                Me.custGUIDField = value
            End Set
        End Property

        Public Property Address() As String
            Get
                Return Me.addressField
            End Get
            Set(ByVal value As String)
                Me.addressField = value
            End Set
        End Property

        Public Property City() As String
            Get
                Return Me.cityField
            End Get
            Set(ByVal value As String)
                Me.cityField = value
            End Set
        End Property

        Public Property State() As String
            Get
                Return Me.stateField
            End Get
            Set(ByVal value As String)
                Me.stateField = value
            End Set
        End Property

        Public Property Country() As String
            Get
                Return Me.countryField
            End Get
            Set(ByVal value As String)
                Me.countryField = value
            End Set
        End Property

        Public Property Zip() As String
            Get
                Return Me.zipField
            End Get
            Set(ByVal value As String)
                Me.zipField = value
            End Set
        End Property

        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set(ByVal value As String)
                Me.notesField = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to False, so a location read from XML without this element is treated as
        ''' non-primary.
        ''' </summary>
        Public Property PrimaryLoc() As Boolean
            Get
                Return Me.primaryLocField
            End Get
            Set(ByVal value As Boolean)
                Me.primaryLocField = value
            End Set
        End Property

        Public Property SupportStart() As Date
            Get
                Return Me.supportStartField
            End Get
            Set(ByVal value As Date)
                Me.supportStartField = value
            End Set
        End Property

        Public Property SupportEnd() As Date
            Get
                Return Me.supportEndField
            End Get
            Set(ByVal value As Date)
                Me.supportEndField = value
            End Set
        End Property

        Public Property WarrantyStart() As Date
            Get
                Return Me.warrantyStartField
            End Get
            Set(ByVal value As Date)
                Me.warrantyStartField = value
            End Set
        End Property

        Public Property WarrantyEnd() As Date
            Get
                Return Me.warrantyEndField
            End Get
            Set(ByVal value As Date)
                Me.warrantyEndField = value
            End Set
        End Property

        Public Property PrimPhone() As String
            Get
                Return Me.primPhoneField
            End Get
            Set(ByVal value As String)
                Me.primPhoneField = value
            End Set
        End Property

        Public Property PrimFax() As String
            Get
                Return Me.primFaxField
            End Get
            Set(ByVal value As String)
                Me.primFaxField = value
            End Set
        End Property

        Public Property Phone2() As String
            Get
                Return Me.phone2Field
            End Get
            Set(ByVal value As String)
                Me.phone2Field = value
            End Set
        End Property

        Public Property Phone3() As String
            Get
                Return Me.phone3Field
            End Get
            Set(ByVal value As String)
                Me.phone3Field = value
            End Set
        End Property

        Public Property CreatedBy() As String
            Get
                Return Me.createdByField
            End Get
            Set(ByVal value As String)
                Me.createdByField = value
            End Set
        End Property

        Public Property CreatedOn() As Date
            Get
                Return Me.createdOnField
            End Get
            Set(ByVal value As Date)
                Me.createdOnField = value
            End Set
        End Property

        Public Property EditedBy() As String
            Get
                Return Me.editedByField
            End Get
            Set(ByVal value As String)
                Me.editedByField = value
            End Set
        End Property

        Public Property EditedOn() As Date
            Get
                Return Me.editedOnField
            End Get
            Set(ByVal value As Date)
                Me.editedOnField = value
            End Set
        End Property

        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(ByVal value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(ByVal value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(ByVal value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Describes one machine: type, serial and control details, a shipping address, warranty and
    ''' parts-discount windows, and build, shipping and port milestones with their flags, plus the
    ''' shared result trio. Most dates are Date values, but dateCreated and dateUpdate are Strings,
    ''' so those two travel as raw text. Its key is named machineGUID rather than primGUID. Property
    ''' names mix lower-case starts such as city with capitalized ones such as Software, and each
    ''' spelling is the element name.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Class stMachine

        ''' <summary>
        ''' The key field is machineGUID, so generic code that looks up a primGUID property on the
        ''' other classes will not find one here.
        ''' </summary>
        Private machineGUIDField As String

        Private custGUIDField As String

        Private machineTypeField As String

        Private serialNumField As String

        Private warrantyStartDateField As Date

        Private warrantyEndDateField As Date

        Private controlTypeField As String

        Private controlSerialNumField As String

        Private komoSoftwareField As String

        Private pathToPicturesField As String

        Private addr1Field As String

        Private addr2Field As String

        Private cityField As String

        Private stateField As String

        Private zipField As String

        Private shipToNumberField As String

        ''' <summary>
        ''' Unlike the Date fields in this class, dateCreated and dateUpdate are Strings, so no date
        ''' parsing happens during serialization; whatever text the sender used reaches the caller
        ''' unchanged, and Nothing drops the element.
        ''' </summary>
        Private dateCreatedField As String

        Private dateUpdateField As String

        Private partsWarrStartDateField As Date

        Private partsWarrEndDateField As Date

        ''' <summary>
        ''' Discount percentage kept as a String, so no numeric range is enforced and readers must
        ''' parse it; an empty or non-numeric value only fails once a caller converts it.
        ''' </summary>
        Private partsDiscPctField As String

        Private partsDiscStartDateField As Date

        Private partsDiscEndDateField As Date

        ''' <summary>
        ''' Software is a Boolean flag, separate from the komoSoftware text field; neither is
        ''' derived from the other.
        ''' </summary>
        Private softwareField As Boolean

        Private estimateBuildCompDateField As Date

        Private actBuildCompDateField As Date

        ''' <summary>
        ''' InAssembly, Shipped and MachineInPort are independent flags next to their estimated and
        ''' actual dates; nothing keeps a flag in step with its date, so Shipped can be False while
        ''' ActShipDate holds a real date.
        ''' </summary>
        Private inAssemblyField As Boolean

        Private estimatedShipDateField As Date

        Private actShipDateField As Date

        Private shippedField As Boolean

        ''' <summary>
        ''' Estimated and actual milestone dates both default to Date.MinValue, so a milestone not
        ''' yet reached looks the same as one set to the minimum date.
        ''' </summary>
        Private machineInPortDateField As Date

        Private actMachineInPortDateField As Date

        Private machineInPortField As Boolean

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        ''' <summary>
        ''' Same pass-through pattern as the other classes; the element name is machineGUID with a
        ''' lower-case m.
        ''' </summary>
        Public Property machineGUID() As String
            Get
                Return Me.machineGUIDField
            End Get
            Set(ByVal value As String)
                Me.machineGUIDField = value
            End Set
        End Property

        Public Property custGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set(ByVal value As String)
                Me.custGUIDField = value
            End Set
        End Property

        Public Property machineType() As String
            Get
                Return Me.machineTypeField
            End Get
            Set(ByVal value As String)
                Me.machineTypeField = value
            End Set
        End Property

        Public Property serialNum() As String
            Get
                Return Me.serialNumField
            End Get
            Set(ByVal value As String)
                Me.serialNumField = value
            End Set
        End Property

        Public Property warrantyStartDate() As Date
            Get
                Return Me.warrantyStartDateField
            End Get
            Set(ByVal value As Date)
                Me.warrantyStartDateField = value
            End Set
        End Property

        Public Property warrantyEndDate() As Date
            Get
                Return Me.warrantyEndDateField
            End Get
            Set(ByVal value As Date)
                Me.warrantyEndDateField = value
            End Set
        End Property

        Public Property controlType() As String
            Get
                Return Me.controlTypeField
            End Get
            Set(ByVal value As String)
                Me.controlTypeField = value
            End Set
        End Property

        Public Property ControlSerialNum() As String
            Get
                Return Me.controlSerialNumField
            End Get
            Set(ByVal value As String)
                Me.controlSerialNumField = value
            End Set
        End Property

        Public Property komoSoftware() As String
            Get
                Return Me.komoSoftwareField
            End Get
            Set(ByVal value As String)
                Me.komoSoftwareField = value
            End Set
        End Property

        Public Property pathToPictures() As String
            Get
                Return Me.pathToPicturesField
            End Get
            Set(ByVal value As String)
                Me.pathToPicturesField = value
            End Set
        End Property

        Public Property addr1() As String
            Get
                Return Me.addr1Field
            End Get
            Set(ByVal value As String)
                Me.addr1Field = value
            End Set
        End Property

        Public Property addr2() As String
            Get
                Return Me.addr2Field
            End Get
            Set(ByVal value As String)
                Me.addr2Field = value
            End Set
        End Property

        ''' <summary>
        ''' Lower-case city, state and zip here versus City, State and Zip in stLocations, so the
        ''' same address data uses different XML element names in the two types.
        ''' </summary>
        Public Property city() As String
            Get
                Return Me.cityField
            End Get
            Set(ByVal value As String)
                Me.cityField = value
            End Set
        End Property

        Public Property state() As String
            Get
                Return Me.stateField
            End Get
            Set(ByVal value As String)
                Me.stateField = value
            End Set
        End Property

        Public Property zip() As String
            Get
                Return Me.zipField
            End Get
            Set(ByVal value As String)
                Me.zipField = value
            End Set
        End Property

        Public Property shipToNumber() As String
            Get
                Return Me.shipToNumberField
            End Get
            Set(ByVal value As String)
                Me.shipToNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' Returns whatever text was stored, which may be Nothing; callers that need a Date must
        ''' parse it themselves and handle failure.
        ''' </summary>
        Public Property dateCreated() As String
            Get
                Return Me.dateCreatedField
            End Get
            Set(ByVal value As String)
                Me.dateCreatedField = value
            End Set
        End Property

        Public Property dateUpdate() As String
            Get
                Return Me.dateUpdateField
            End Get
            Set(ByVal value As String)
                Me.dateUpdateField = value
            End Set
        End Property

        Public Property partsWarrStartDate() As Date
            Get
                Return Me.partsWarrStartDateField
            End Get
            Set(ByVal value As Date)
                Me.partsWarrStartDateField = value
            End Set
        End Property

        Public Property partsWarrEndDate() As Date
            Get
                Return Me.partsWarrEndDateField
            End Get
            Set(ByVal value As Date)
                Me.partsWarrEndDateField = value
            End Set
        End Property

        ''' <summary>
        ''' Accepts any String, so a caller that later runs Decimal.Parse on it must expect an empty
        ''' value or Nothing.
        ''' </summary>
        Public Property partsDiscPct() As String
            Get
                Return Me.partsDiscPctField
            End Get
            Set(ByVal value As String)
                Me.partsDiscPctField = value
            End Set
        End Property

        Public Property partsDiscStartDate() As Date
            Get
                Return Me.partsDiscStartDateField
            End Get
            Set(ByVal value As Date)
                Me.partsDiscStartDateField = value
            End Set
        End Property

        Public Property partsDiscEndDate() As Date
            Get
                Return Me.partsDiscEndDateField
            End Get
            Set(ByVal value As Date)
                Me.partsDiscEndDateField = value
            End Set
        End Property

        Public Property Software() As Boolean
            Get
                Return Me.softwareField
            End Get
            Set(ByVal value As Boolean)
                Me.softwareField = value
            End Set
        End Property

        Public Property EstimateBuildCompDate() As Date
            Get
                Return Me.estimateBuildCompDateField
            End Get
            Set(ByVal value As Date)
                Me.estimateBuildCompDateField = value
            End Set
        End Property

        Public Property ActBuildCompDate() As Date
            Get
                Return Me.actBuildCompDateField
            End Get
            Set(ByVal value As Date)
                Me.actBuildCompDateField = value
            End Set
        End Property

        Public Property InAssembly() As Boolean
            Get
                Return Me.inAssemblyField
            End Get
            Set(ByVal value As Boolean)
                Me.inAssemblyField = value
            End Set
        End Property

        Public Property EstimatedShipDate() As Date
            Get
                Return Me.estimatedShipDateField
            End Get
            Set(ByVal value As Date)
                Me.estimatedShipDateField = value
            End Set
        End Property

        Public Property ActShipDate() As Date
            Get
                Return Me.actShipDateField
            End Get
            Set(ByVal value As Date)
                Me.actShipDateField = value
            End Set
        End Property

        Public Property Shipped() As Boolean
            Get
                Return Me.shippedField
            End Get
            Set(ByVal value As Boolean)
                Me.shippedField = value
            End Set
        End Property

        Public Property MachineInPortDate() As Date
            Get
                Return Me.machineInPortDateField
            End Get
            Set(ByVal value As Date)
                Me.machineInPortDateField = value
            End Set
        End Property

        Public Property ActMachineInPortDate() As Date
            Get
                Return Me.actMachineInPortDateField
            End Get
            Set(ByVal value As Date)
                Me.actMachineInPortDateField = value
            End Set
        End Property

        Public Property MachineInPort() As Boolean
            Get
                Return Me.machineInPortField
            End Get
            Set(ByVal value As Boolean)
                Me.machineInPortField = value
            End Set
        End Property

        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(ByVal value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(ByVal value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(ByVal value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Describes one tracked file: its path, name, project and two sub-project levels, checkout
    ''' state with who and when, notes, and the shared result trio. Checkout state is spread across
    ''' three independent members that nothing keeps consistent.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Class stSourceControlFileStructure

        Private primGUIDField As String

        ''' <summary>
        ''' SourcePath and FileName are separate Strings; nothing here joins them or checks that
        ''' they form a valid path, so callers must combine them themselves.
        ''' </summary>
        Private sourcePathField As String

        Private fileNameField As String

        Private projectNameField As String

        ''' <summary>
        ''' IsCheckedOut, CheckedOutBy and LastCheckedOutDate are set independently, so a record can
        ''' say not checked out while still naming a user, or the reverse.
        ''' </summary>
        Private isCheckedOutField As Boolean

        Private checkedOutByField As String

        ''' <summary>
        ''' Date.MinValue when never set, which is also what a file that was never checked out
        ''' carries.
        ''' </summary>
        Private lastCheckedOutDateField As Date

        Private notesField As String

        ''' <summary>
        ''' Exactly two sub-project levels are available; deeper nesting has no field of its own
        ''' here and would have to be folded into these Strings.
        ''' </summary>
        Private subProjectLevel1Field As String

        Private subProjectLevel2Field As String

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set(ByVal value As String)
                Me.primGUIDField = value
            End Set
        End Property

        Public Property SourcePath() As String
            Get
                Return Me.sourcePathField
            End Get
            Set(ByVal value As String)
                Me.sourcePathField = value
            End Set
        End Property

        Public Property FileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set(ByVal value As String)
                Me.fileNameField = value
            End Set
        End Property

        Public Property ProjectName() As String
            Get
                Return Me.projectNameField
            End Get
            Set(ByVal value As String)
                Me.projectNameField = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to False, so a record read without this element is treated as not checked out.
        ''' </summary>
        Public Property IsCheckedOut() As Boolean
            Get
                Return Me.isCheckedOutField
            End Get
            Set(ByVal value As Boolean)
                Me.isCheckedOutField = value
            End Set
        End Property

        Public Property CheckedOutBy() As String
            Get
                Return Me.checkedOutByField
            End Get
            Set(ByVal value As String)
                Me.checkedOutByField = value
            End Set
        End Property

        Public Property LastCheckedOutDate() As Date
            Get
                Return Me.lastCheckedOutDateField
            End Get
            Set(ByVal value As Date)
                Me.lastCheckedOutDateField = value
            End Set
        End Property

        Public Property Notes() As String
            Get
                Return Me.notesField
            End Get
            Set(ByVal value As String)
                Me.notesField = value
            End Set
        End Property

        Public Property SubProjectLevel1() As String
            Get
                Return Me.subProjectLevel1Field
            End Get
            Set(ByVal value As String)
                Me.subProjectLevel1Field = value
            End Set
        End Property

        Public Property SubProjectLevel2() As String
            Get
                Return Me.subProjectLevel2Field
            End Get
            Set(ByVal value As String)
                Me.subProjectLevel2Field = value
            End Set
        End Property

        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(ByVal value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(ByVal value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(ByVal value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Describes one calendar appointment: audit stamps, links to a ticket, user, customer, task,
    ''' project and another record by identifier, subject, description, location, start and end
    ''' times, an all-day flag, a private flag, a group of AppRecur_ recurrence fields, and the
    ''' shared result trio. Recurrence settings are raw Integer, Long and Date values whose codes
    ''' are not defined in this file, so their meaning rests entirely on the code that writes and
    ''' reads them.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Class stAppointment

        Private primGUIDField As String

        Private createdByField As String

        ''' <summary>
        ''' CreatedOn is a String while EditedOn is a Date, so the two audit stamps are handled
        ''' differently: CreatedOn travels as raw text and may be Nothing, EditedOn always has a
        ''' value, at least Date.MinValue.
        ''' </summary>
        Private createdOnField As String

        Private editedByField As String

        Private editedOnField As Date

        ''' <summary>
        ''' Each linking identifier is an independent, unchecked String; any combination of them may
        ''' be set, and Nothing drops that element.
        ''' </summary>
        Private ticketGUIDField As String

        Private userGUIDField As String

        ''' <summary>
        ''' Backs the PRGUID property, upper-case P and R, whereas stPRTickets exposes prGUID, so
        ''' the same link has different XML element names in the two types.
        ''' </summary>
        Private pRGUIDField As String

        Private custGUIDField As String

        Private taskGUIDField As String

        Private projectGUIDField As String

        Private descriptionField As String

        ''' <summary>
        ''' No check that EndDateTime is after StartDateTime, and AllDayEvent does not adjust either
        ''' time, so callers decide how an all-day flag relates to the stored times.
        ''' </summary>
        Private startDateTimeField As Date

        Private endDateTimeField As Date

        Private allDayEventField As Boolean

        Private locationField As String

        Private subjectField As String

        ''' <summary>
        ''' The AppRecur_ fields are stored independently with no rule tying them together; for
        ''' example, nothing requires RangeEndDate to follow RangeStartDate, or RangeMaxOccurrences
        ''' to be positive.
        ''' </summary>
        Private appRecur_DescriptionField As String

        ''' <summary>
        ''' Long here while the other numeric recurrence values are Integer, so this one maps to a
        ''' 64-bit XML integer and takes values the others cannot.
        ''' </summary>
        Private appRecur_OccuranceDurationField As Long

        Private appRecur_OccuranceStartTimeField As Date

        ''' <summary>
        ''' Integer pattern values default to 0 when absent, so a missing element and an explicit 0
        ''' look the same to a reader.
        ''' </summary>
        Private appRecur_PatternDayOfMonthField As Integer

        Private appRecur_PatternDaysOfWeekField As Integer

        Private appRecur_PatternFrequencyField As Integer

        Private appRecur_PatternIntervalField As Integer

        Private appRecur_PatternTypeField As Integer

        Private appRecur_PatternOccurrenceOfDayInMonthField As Integer

        Private appRecur_RangeEndDateField As Date

        Private appRecur_RangeLimitField As Integer

        Private appRecur_RangeMaxOccurrencesField As Integer

        Private appRecur_RangeStartDateField As Date

        ''' <summary>
        ''' Defaults to False, so an appointment read without this element is treated as not
        ''' private.
        ''' </summary>
        Private userPrivateField As Boolean

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set(ByVal value As String)
                Me.primGUIDField = value
            End Set
        End Property

        Public Property CreatedBy() As String
            Get
                Return Me.createdByField
            End Get
            Set(ByVal value As String)
                Me.createdByField = value
            End Set
        End Property

        Public Property CreatedOn() As String
            Get
                Return Me.createdOnField
            End Get
            Set(ByVal value As String)
                Me.createdOnField = value
            End Set
        End Property

        Public Property EditedBy() As String
            Get
                Return Me.editedByField
            End Get
            Set(ByVal value As String)
                Me.editedByField = value
            End Set
        End Property

        Public Property EditedOn() As Date
            Get
                Return Me.editedOnField
            End Get
            Set(ByVal value As Date)
                Me.editedOnField = value
            End Set
        End Property

        Public Property TicketGUID() As String
            Get
                Return Me.ticketGUIDField
            End Get
            Set(ByVal value As String)
                Me.ticketGUIDField = value
            End Set
        End Property

        Public Property UserGUID() As String
            Get
                Return Me.userGUIDField
            End Get
            Set(ByVal value As String)
                Me.userGUIDField = value
            End Set
        End Property

        Public Property PRGUID() As String
            Get
                Return Me.pRGUIDField
            End Get
            Set(ByVal value As String)
                Me.pRGUIDField = value
            End Set
        End Property

        Public Property CustGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set(ByVal value As String)
                Me.custGUIDField = value
            End Set
        End Property

        Public Property TaskGUID() As String
            Get
                Return Me.taskGUIDField
            End Get
            Set(ByVal value As String)
                Me.taskGUIDField = value
            End Set
        End Property

        Public Property ProjectGUID() As String
            Get
                Return Me.projectGUIDField
            End Get
            Set(ByVal value As String)
                Me.projectGUIDField = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set(ByVal value As String)
                Me.descriptionField = value
            End Set
        End Property

        Public Property StartDateTime() As Date
            Get
                Return Me.startDateTimeField
            End Get
            Set(ByVal value As Date)
                Me.startDateTimeField = value
            End Set
        End Property

        Public Property EndDateTime() As Date
            Get
                Return Me.endDateTimeField
            End Get
            Set(ByVal value As Date)
                Me.endDateTimeField = value
            End Set
        End Property

        Public Property AllDayEvent() As Boolean
            Get
                Return Me.allDayEventField
            End Get
            Set(ByVal value As Boolean)
                Me.allDayEventField = value
            End Set
        End Property

        Public Property Location() As String
            Get
                Return Me.locationField
            End Get
            Set(ByVal value As String)
                Me.locationField = value
            End Set
        End Property

        Public Property Subject() As String
            Get
                Return Me.subjectField
            End Get
            Set(ByVal value As String)
                Me.subjectField = value
            End Set
        End Property

        Public Property AppRecur_Description() As String
            Get
                Return Me.appRecur_DescriptionField
            End Get
            Set(ByVal value As String)
                Me.appRecur_DescriptionField = value
            End Set
        End Property

        ''' <summary>
        ''' The property name spells Occurance as written; that spelling is the XML element name and
        ''' must match the peer exactly.
        ''' </summary>
        Public Property AppRecur_OccuranceDuration() As Long
            Get
                Return Me.appRecur_OccuranceDurationField
            End Get
            Set(ByVal value As Long)
                Me.appRecur_OccuranceDurationField = value
            End Set
        End Property

        Public Property AppRecur_OccuranceStartTime() As Date
            Get
                Return Me.appRecur_OccuranceStartTimeField
            End Get
            Set(ByVal value As Date)
                Me.appRecur_OccuranceStartTimeField = value
            End Set
        End Property

        Public Property AppRecur_PatternDayOfMonth() As Integer
            Get
                Return Me.appRecur_PatternDayOfMonthField
            End Get
            Set(ByVal value As Integer)
                Me.appRecur_PatternDayOfMonthField = value
            End Set
        End Property

        Public Property AppRecur_PatternDaysOfWeek() As Integer
            Get
                Return Me.appRecur_PatternDaysOfWeekField
            End Get
            Set(ByVal value As Integer)
                Me.appRecur_PatternDaysOfWeekField = value
            End Set
        End Property

        Public Property AppRecur_PatternFrequency() As Integer
            Get
                Return Me.appRecur_PatternFrequencyField
            End Get
            Set(ByVal value As Integer)
                Me.appRecur_PatternFrequencyField = value
            End Set
        End Property

        Public Property AppRecur_PatternInterval() As Integer
            Get
                Return Me.appRecur_PatternIntervalField
            End Get
            Set(ByVal value As Integer)
                Me.appRecur_PatternIntervalField = value
            End Set
        End Property

        Public Property AppRecur_PatternType() As Integer
            Get
                Return Me.appRecur_PatternTypeField
            End Get
            Set(ByVal value As Integer)
                Me.appRecur_PatternTypeField = value
            End Set
        End Property

        Public Property AppRecur_PatternOccurrenceOfDayInMonth() As Integer
            Get
                Return Me.appRecur_PatternOccurrenceOfDayInMonthField
            End Get
            Set(ByVal value As Integer)
                Me.appRecur_PatternOccurrenceOfDayInMonthField = value
            End Set
        End Property

        Public Property AppRecur_RangeEndDate() As Date
            Get
                Return Me.appRecur_RangeEndDateField
            End Get
            Set(ByVal value As Date)
                Me.appRecur_RangeEndDateField = value
            End Set
        End Property

        Public Property AppRecur_RangeLimit() As Integer
            Get
                Return Me.appRecur_RangeLimitField
            End Get
            Set(ByVal value As Integer)
                Me.appRecur_RangeLimitField = value
            End Set
        End Property

        Public Property AppRecur_RangeMaxOccurrences() As Integer
            Get
                Return Me.appRecur_RangeMaxOccurrencesField
            End Get
            Set(ByVal value As Integer)
                Me.appRecur_RangeMaxOccurrencesField = value
            End Set
        End Property

        Public Property AppRecur_RangeStartDate() As Date
            Get
                Return Me.appRecur_RangeStartDateField
            End Get
            Set(ByVal value As Date)
                Me.appRecur_RangeStartDateField = value
            End Set
        End Property

        Public Property UserPrivate() As Boolean
            Get
                Return Me.userPrivateField
            End Get
            Set(ByVal value As Boolean)
                Me.userPrivateField = value
            End Set
        End Property

        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(ByVal value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(ByVal value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(ByVal value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Describes one lock serial record: the serial text, owning customer, a set of per-product
    ''' authorization flags, active and exists flags, a link to a serial-number record, audit data
    ''' and the shared result trio. Every flag is an independent Boolean defaulting to False, so a
    ''' record read without those elements grants nothing.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Class stLockSerial

        Private primGUIDField As String

        ''' <summary>
        ''' Plain text with no format or uniqueness check in this class.
        ''' </summary>
        Private lockSerialField As String

        Private custGUIDField As String

        ''' <summary>
        ''' Backs the SCIMAuthorized property; as with rSELTEVIAAuthorizedField below, only the
        ''' property name appears in the XML, while binary formatters use this field name.
        ''' </summary>
        Private sSELTEVIAAuthorizedField As Boolean

        Private rSELTEVIAAuthorizedField As Boolean

        Private iLAuthorizedField As Boolean

        ''' <summary>
        ''' ProductA_Authorized through ProductD_Authorized are separate flags with no rule between
        ''' them, so any combination, all or none, can be stored.
        ''' </summary>
        Private productA_AuthorizedField As Boolean

        Private productB_AuthorizedField As Boolean

        Private productC_AuthorizedField As Boolean

        Private productD_AuthorizedField As Boolean

        ''' <summary>
        ''' Active and Exists are both independent flags; nothing stops a record from being Active
        ''' while Exists is False.
        ''' </summary>
        Private activeField As Boolean

        Private createdByField As String

        ''' <summary>
        ''' Link to another record by identifier, kept as unchecked text; Nothing omits the element.
        ''' </summary>
        Private serialNumberGUIDField As String

        Private existsField As Boolean

        ''' <summary>
        ''' Date.MinValue when never set, like every other Date field in this file.
        ''' </summary>
        Private dateCreatedField As Date

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set(ByVal value As String)
                Me.primGUIDField = value
            End Set
        End Property

        Public Property LockSerial() As String
            Get
                Return Me.lockSerialField
            End Get
            Set(ByVal value As String)
                Me.lockSerialField = value
            End Set
        End Property

        Public Property CustGUID() As String
            Get
                Return Me.custGUIDField
            End Get
            Set(ByVal value As String)
                Me.custGUIDField = value
            End Set
        End Property

        ''' <summary>
        ''' The element name is SCIMAuthorized even though the backing field is named
        ''' sSELTEVIAAuthorizedField; keep the property name if the XML must stay compatible.
        ''' </summary>
        Public Property SCIMAuthorized() As Boolean
            Get
                Return Me.sSELTEVIAAuthorizedField
            End Get
            Set(ByVal value As Boolean)
                Me.sSELTEVIAAuthorizedField = value
            End Set
        End Property

        ''' <summary>
        ''' The element name is RCIMAuthorized; the value lives in rSELTEVIAAuthorizedField, the
        ''' same field naming used by stANESTSerial.RCIMSerial.
        ''' </summary>
        Public Property RCIMAuthorized() As Boolean
            Get
                Return Me.rSELTEVIAAuthorizedField
            End Get
            Set(ByVal value As Boolean)
                Me.rSELTEVIAAuthorizedField = value
            End Set
        End Property

        Public Property ILAuthorized() As Boolean
            Get
                Return Me.iLAuthorizedField
            End Get
            Set(ByVal value As Boolean)
                Me.iLAuthorizedField = value
            End Set
        End Property

        Public Property ProductA_Authorized() As Boolean
            Get
                Return Me.productA_AuthorizedField
            End Get
            Set(ByVal value As Boolean)
                Me.productA_AuthorizedField = value
            End Set
        End Property

        Public Property ProductB_Authorized() As Boolean
            Get
                Return Me.productB_AuthorizedField
            End Get
            Set(ByVal value As Boolean)
                Me.productB_AuthorizedField = value
            End Set
        End Property

        Public Property ProductC_Authorized() As Boolean
            Get
                Return Me.productC_AuthorizedField
            End Get
            Set(ByVal value As Boolean)
                Me.productC_AuthorizedField = value
            End Set
        End Property

        Public Property ProductD_Authorized() As Boolean
            Get
                Return Me.productD_AuthorizedField
            End Get
            Set(ByVal value As Boolean)
                Me.productD_AuthorizedField = value
            End Set
        End Property

        Public Property Active() As Boolean
            Get
                Return Me.activeField
            End Get
            Set(ByVal value As Boolean)
                Me.activeField = value
            End Set
        End Property

        Public Property CreatedBy() As String
            Get
                Return Me.createdByField
            End Get
            Set(ByVal value As String)
                Me.createdByField = value
            End Set
        End Property

        Public Property SerialNumberGUID() As String
            Get
                Return Me.serialNumberGUIDField
            End Get
            Set(ByVal value As String)
                Me.serialNumberGUIDField = value
            End Set
        End Property

        Public Property Exists() As Boolean
            Get
                Return Me.existsField
            End Get
            Set(ByVal value As Boolean)
                Me.existsField = value
            End Set
        End Property

        Public Property DateCreated() As Date
            Get
                Return Me.dateCreatedField
            End Get
            Set(ByVal value As Date)
                Me.dateCreatedField = value
            End Set
        End Property

        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(ByVal value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(ByVal value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(ByVal value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Records a link between one record, referenced by prGUID, and one ticket, along with a copy
    ''' of the ticket's number and title, creation stamps and the shared result trio. The number and
    ''' title are stored here as separate values, so nothing keeps them in step with the ticket they
    ''' describe.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Class stPRTickets

        ''' <summary>
        ''' Identifier of the link row itself, separate from prGUID and TicketGUID.
        ''' </summary>
        Private primGUIDField As String

        ''' <summary>
        ''' Lower-case prGUID is the element name here, unlike PRGUID in stAppointment, so a value
        ''' copied between the two needs an explicit mapping.
        ''' </summary>
        Private prGUIDField As String

        Private ticketGUIDField As String

        Private createdOnField As Date

        Private createdByField As String

        ''' <summary>
        ''' Ticket numbers are kept as text, so a value such as 007 keeps its leading zeros and
        ''' non-numeric numbers are accepted as they are.
        ''' </summary>
        Private ticketNumField As String

        Private ticketTitleField As String

        Private returnStatusField As Boolean

        Private returnStatusMessageField As String

        Private returnValueField As Integer

        Public Property primGUID() As String
            Get
                Return Me.primGUIDField
            End Get
            Set(ByVal value As String)
                Me.primGUIDField = value
            End Set
        End Property

        Public Property prGUID() As String
            Get
                Return Me.prGUIDField
            End Get
            Set(ByVal value As String)
                Me.prGUIDField = value
            End Set
        End Property

        Public Property TicketGUID() As String
            Get
                Return Me.ticketGUIDField
            End Get
            Set(ByVal value As String)
                Me.ticketGUIDField = value
            End Set
        End Property

        ''' <summary>
        ''' A Date, so an unset link carries Date.MinValue rather than no value.
        ''' </summary>
        Public Property CreatedOn() As Date
            Get
                Return Me.createdOnField
            End Get
            Set(ByVal value As Date)
                Me.createdOnField = value
            End Set
        End Property

        Public Property CreatedBy() As String
            Get
                Return Me.createdByField
            End Get
            Set(ByVal value As String)
                Me.createdByField = value
            End Set
        End Property

        Public Property TicketNum() As String
            Get
                Return Me.ticketNumField
            End Get
            Set(ByVal value As String)
                Me.ticketNumField = value
            End Set
        End Property

        Public Property TicketTitle() As String
            Get
                Return Me.ticketTitleField
            End Get
            Set(ByVal value As String)
                Me.ticketTitleField = value
            End Set
        End Property

        Public Property ReturnStatus() As Boolean
            Get
                Return Me.returnStatusField
            End Get
            Set(ByVal value As Boolean)
                Me.returnStatusField = value
            End Set
        End Property

        Public Property ReturnStatusMessage() As String
            Get
                Return Me.returnStatusMessageField
            End Get
            Set(ByVal value As String)
                Me.returnStatusMessageField = value
            End Set
        End Property

        Public Property ReturnValue() As Integer
            Get
                Return Me.returnValueField
            End Get
            Set(ByVal value As Integer)
                Me.returnValueField = value
            End Set
        End Property
    End Class

End Namespace
