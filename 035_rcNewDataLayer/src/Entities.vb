' Entity classes of the data layer. Each field F has property F and converter F_ (a raw cell value
' to the property's type). Text columns read as String (Nothing when null), or as Object (DBNull
' when null) where the callers test for DBNull; value columns read as Nullable (or Object where
' tested for DBNull); fields with no column in the program's database, or whose readers take .Value,
' convert a null cell to False/0.

''' <summary>A job (JobRecord row; the default job is a JobDefaults row).</summary>
Public Class JobRecord
    Inherits EntityBase

    ''' <summary>
    ''' Each entity class in this file fixes its table with a Friend override of EntityBase's
    ''' TableName. The class supplies nothing else about the table. Changing the table therefore
    ''' means editing this literal and no other member of the class.
    ''' </summary>
    Friend Overrides ReadOnly Property TableName As String
        Get
            ' The name is a constant, so every JobRecord reports the same table whether it was
            ' loaded, copied or built empty. The default-job case named in the class summary does
            ' not change the name, because no branch here looks at the instance's values.
            Return "JobRecords"
        End Get
    End Property

    ''' <summary>
    ''' This parameterless constructor has an empty body, but it is required. VB drops the implicit
    ''' parameterless constructor once any constructor is declared, so without this one a plain New
    ''' JobRecord() would not compile. A record made this way keeps only the property initializers:
    ''' String and Nullable fields Nothing, Object fields DBNull.Value, and plain Boolean, Integer
    ''' and Double fields False or 0.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>A copy of another job's values (bCopy False gives an empty record).</summary>
    Public Sub New(ByVal psSource As JobRecord, ByVal bCopy As Boolean)
        ' AndAlso short-circuits, so psSource is looked at only when bCopy is True. Two cases skip
        ' the copy and end alike: bCopy False, and bCopy True with psSource Nothing. Both leave
        ' the record as the parameterless constructor would, and a missing source raises no
        ' exception. CopyValuesFrom comes from EntityBase and runs only when both tests pass.
        If bCopy AndAlso psSource IsNot Nothing Then CopyValuesFrom(psSource)
    End Sub

    ''' <summary>
    ''' JobGUID is text, not a Guid. PartRecord.JobGUID and DynVar.JobGUID use the same String type
    ''' and the same CvStr helper. Any comparison between a job and its parts or dynamic variables
    ''' is therefore a String comparison.
    ''' </summary>
    Public Property JobGUID As String
    ''' <summary>
    ''' The converter field is Shared, so one delegate serves every JobRecord and is built once when
    ''' the class is first used. ReadOnly stops it from being reassigned later, so changing a
    ''' converter means editing this initializer. Every field below follows this pattern, differing
    ''' only in helper and result type.
    ''' </summary>
    Public Shared ReadOnly JobGUID_ As Func(Of Object, String) = AddressOf CvStr
    Public Property FolderGUID As String
    Public Shared ReadOnly FolderGUID_ As Func(Of Object, String) = AddressOf CvStr
    Public Property JobName As String
    Public Shared ReadOnly JobName_ As Func(Of Object, String) = AddressOf CvStr
    Public Property RowHeader As String
    Public Shared ReadOnly RowHeader_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Mac2CodeVersion As String
    Public Shared ReadOnly Mac2CodeVersion_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' NumOfDynamicVars is Long? rather than Long, so a row with no count leaves it Nothing instead
    ''' of 0. Code that adds to it or compares it must handle HasValue False. Nothing in this class
    ''' keeps it in step with the number of DynVar rows for the job.
    ''' </summary>
    Public Property NumOfDynamicVars As Long?
    Public Shared ReadOnly NumOfDynamicVars_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property PrimaryDrawing As String
    Public Shared ReadOnly PrimaryDrawing_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' The DBNull.Value initializer means a freshly constructed record already holds DBNull here,
    ''' not Nothing. An IsDBNull test therefore treats an unloaded record like one read from a null
    ''' cell. Without the initializer the value would be Nothing, which IsDBNull reports as False.
    ''' PrimaryDrawing, just above, is a String, so the drawing and post settings do not share one
    ''' null convention.
    ''' </summary>
    Public Property PrimaryPost As Object = DBNull.Value
    Public Shared ReadOnly PrimaryPost_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property SecondaryDrawing As Object = DBNull.Value
    Public Shared ReadOnly SecondaryDrawing_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property SecondaryPost As Object = DBNull.Value
    Public Shared ReadOnly SecondaryPost_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property DOITFile As Object = DBNull.Value
    Public Shared ReadOnly DOITFile_ As Func(Of Object, Object) = AddressOf CvObj
    ''' <summary>
    ''' The property is named empty, in lower case, as written. VB identifiers ignore case, so no
    ''' member named Empty could be added beside it in this class.
    ''' </summary>
    Public Property empty As String
    Public Shared ReadOnly empty_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' The job's flags are Boolean? and can hold True, False or Nothing. VB treats a Nothing
    ''' Boolean? in an If condition as False, so a plain If cannot tell an unset flag from a cleared
    ''' one. Test HasValue where that difference matters.
    ''' </summary>
    Public Property PrintNest As Boolean?
    Public Shared ReadOnly PrintNest_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property PrintSingleParts As Boolean?
    Public Shared ReadOnly PrintSingleParts_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property PartNameRecNum As Boolean?
    Public Shared ReadOnly PartNameRecNum_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    ''' <summary>
    ''' MeasurementSystem is Integer? here and also on SystemDefault, both read by CvInt. A job's
    ''' value and the system value can therefore be compared or copied without conversion. Nothing
    ''' on the job is a state separate from every number.
    ''' </summary>
    Public Property MeasurementSystem As Integer?
    Public Shared ReadOnly MeasurementSystem_ As Func(Of Object, Integer?) = AddressOf CvInt
    Public Property NCCodeExtension As String
    Public Shared ReadOnly NCCodeExtension_ As Func(Of Object, String) = AddressOf CvStr
    Public Property PrimaryDrawingScrap As Boolean?
    Public Shared ReadOnly PrimaryDrawingScrap_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property SecondaryDrawingScrap As Boolean?
    Public Shared ReadOnly SecondaryDrawingScrap_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property DefaultACADPrinter As String
    Public Shared ReadOnly DefaultACADPrinter_ As Func(Of Object, String) = AddressOf CvStr
    Public Property DefaultMaterial As String
    Public Shared ReadOnly DefaultMaterial_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' The dates are Date?, so a missing timestamp stays Nothing. A plain Date property would
    ''' instead default to Date.MinValue, 1 January 0001, which could pass for a real date.
    ''' </summary>
    Public Property DateCreated As Date?
    Public Shared ReadOnly DateCreated_ As Func(Of Object, Date?) = AddressOf CvDate
    Public Property DateUpdated As Date?
    Public Shared ReadOnly DateUpdated_ As Func(Of Object, Date?) = AddressOf CvDate
    ''' <summary>
    ''' DefaultQty is Long? on the job but Integer? on SystemDefault. Copying the system value into
    ''' a job widens implicitly. Going the other way narrows, needs an explicit conversion under
    ''' Option Strict On, and throws OverflowException for a value above 2,147,483,647.
    ''' </summary>
    Public Property DefaultQty As Long?
    Public Shared ReadOnly DefaultQty_ As Func(Of Object, Long?) = AddressOf CvLong
    ''' <summary>
    ''' NameSpace1 to NameSpace5 are five numbered Long? slots, and CNCNameSpace and SPCNCNameSpace
    ''' repeat the 1-to-5 pattern further down. No indexer covers any of the three sets, so a loop
    ''' over them must name each property. SystemDefault keeps its NameSpace slots as Integer?.
    ''' </summary>
    Public Property NameSpace1 As Long?
    Public Shared ReadOnly NameSpace1_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property NameSpace2 As Long?
    Public Shared ReadOnly NameSpace2_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property NameSpace3 As Long?
    Public Shared ReadOnly NameSpace3_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property NameSpace4 As Long?
    Public Shared ReadOnly NameSpace4_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property NameSpace5 As Long?
    Public Shared ReadOnly NameSpace5_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property Imported As Boolean?
    Public Shared ReadOnly Imported_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property DXFLaser As Boolean?
    Public Shared ReadOnly DXFLaser_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property DontInventoryScrap As Boolean?
    Public Shared ReadOnly DontInventoryScrap_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property SaveNest As Boolean?
    Public Shared ReadOnly SaveNest_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property SaveAnestParts As Boolean?
    Public Shared ReadOnly SaveAnestParts_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    ''' <summary>
    ''' The delimiters begin at 2: JobRecord has Delimiter2 to Delimiter5 and no Delimiter1
    ''' property. SystemDefault holds delimiter settings in a different shape, as UseDelimiter,
    ''' DelimiterStandard and DelimiterOther.
    ''' </summary>
    Public Property Delimiter2 As String
    Public Shared ReadOnly Delimiter2_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Delimiter3 As String
    Public Shared ReadOnly Delimiter3_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Delimiter4 As String
    Public Shared ReadOnly Delimiter4_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Delimiter5 As String
    Public Shared ReadOnly Delimiter5_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' LabelInfo1 to LabelInfo4 are here; LabelInfo5 to LabelInfo8 come later, after
    ''' HasBacksidePart. PartRecord has the same eight String names, also split into 1 to 4 and 5 to
    ''' 8. Label fields therefore match by name between a job and its parts.
    ''' </summary>
    Public Property LabelInfo1 As String
    Public Shared ReadOnly LabelInfo1_ As Func(Of Object, String) = AddressOf CvStr
    Public Property LabelInfo2 As String
    Public Shared ReadOnly LabelInfo2_ As Func(Of Object, String) = AddressOf CvStr
    Public Property LabelInfo3 As String
    Public Shared ReadOnly LabelInfo3_ As Func(Of Object, String) = AddressOf CvStr
    Public Property LabelInfo4 As String
    Public Shared ReadOnly LabelInfo4_ As Func(Of Object, String) = AddressOf CvStr
    Public Property CNCNameSpace1 As Long?
    Public Shared ReadOnly CNCNameSpace1_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property CNCNameSpace2 As Long?
    Public Shared ReadOnly CNCNameSpace2_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property CNCNameSpace3 As Long?
    Public Shared ReadOnly CNCNameSpace3_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property CNCNameSpace4 As Long?
    Public Shared ReadOnly CNCNameSpace4_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property CNCNameSpace5 As Long?
    Public Shared ReadOnly CNCNameSpace5_ As Func(Of Object, Long?) = AddressOf CvLong
    ''' <summary>
    ''' JobDescription is Object with a DBNull default, while JobName is a String. A caller reading
    ''' the description as text must test for DBNull first. CStr, or assigning DBNull to a String,
    ''' throws InvalidCastException.
    ''' </summary>
    Public Property JobDescription As Object = DBNull.Value
    Public Shared ReadOnly JobDescription_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property SPCNCNameSpace1 As Long?
    Public Shared ReadOnly SPCNCNameSpace1_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property SPCNCNameSpace2 As Long?
    Public Shared ReadOnly SPCNCNameSpace2_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property SPCNCNameSpace3 As Long?
    Public Shared ReadOnly SPCNCNameSpace3_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property SPCNCNameSpace4 As Long?
    Public Shared ReadOnly SPCNCNameSpace4_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property SPCNCNameSpace5 As Long?
    Public Shared ReadOnly SPCNCNameSpace5_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property UsePrimaryKnowDrawing As Boolean?
    Public Shared ReadOnly UsePrimaryKnowDrawing_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property UsePrimaryPost As Boolean?
    Public Shared ReadOnly UsePrimaryPost_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property Template As Boolean?
    Public Shared ReadOnly Template_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property SaveGeometry As Boolean?
    Public Shared ReadOnly SaveGeometry_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    ''' <summary>
    ''' The property is Object but its converter returns Boolean?. Once that result is assigned here
    ''' it is boxed: a value becomes a boxed True or False, and a Nothing Boolean? becomes Nothing,
    ''' not DBNull. A DBNull test then fires only on a record that was never filled.
    ''' CodeAsSinglePart, NestPart, CommonLine, NestAndCodeSinglePart, CreateSummaryReport,
    ''' IsIrregularPart, HasBacksidePart and BacksideNesting pair the same way.
    ''' </summary>
    Public Property RepeatedLayout As Object = DBNull.Value
    Public Shared ReadOnly RepeatedLayout_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property QtyPrintLabel As Boolean?
    Public Shared ReadOnly QtyPrintLabel_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property PrintSingleBarCode As Boolean?
    Public Shared ReadOnly PrintSingleBarCode_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property UseAnestDefaults As Boolean?
    Public Shared ReadOnly UseAnestDefaults_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property SecondShiftName As String
    Public Shared ReadOnly SecondShiftName_ As Func(Of Object, String) = AddressOf CvStr
    Public Property PackingDirection As Long?
    Public Shared ReadOnly PackingDirection_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property NestingStart As Object = DBNull.Value
    Public Shared ReadOnly NestingStart_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property LabelParts As Boolean?
    Public Shared ReadOnly LabelParts_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property LabelRepParts As Boolean?
    Public Shared ReadOnly LabelRepParts_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property LabelTextSize As String
    Public Shared ReadOnly LabelTextSize_ As Func(Of Object, String) = AddressOf CvStr
    Public Property SummaryReport As Boolean?
    Public Shared ReadOnly SummaryReport_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property SummaryTextSize As String
    Public Shared ReadOnly SummaryTextSize_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Accuracy As Long?
    Public Shared ReadOnly Accuracy_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property FileFormat As String
    Public Shared ReadOnly FileFormat_ As Func(Of Object, String) = AddressOf CvStr
    Public Property ShapeDone As Boolean?
    Public Shared ReadOnly ShapeDone_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property SheetOrgin As Long?
    Public Shared ReadOnly SheetOrgin_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property PartShapeDone As Boolean?
    Public Shared ReadOnly PartShapeDone_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property SheetNumberPersist As Boolean?
    Public Shared ReadOnly SheetNumberPersist_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property PrintJobReports As Boolean?
    Public Shared ReadOnly PrintJobReports_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property StartPointLong As Boolean?
    Public Shared ReadOnly StartPointLong_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property Bridge As Boolean?
    Public Shared ReadOnly Bridge_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    ''' <summary>
    ''' BridgeWidth is Double? on the job but a String read by CvStr on Material. Taking a
    ''' material's bridge width into a job needs a string-to-number conversion, and this class
    ''' provides none.
    ''' </summary>
    Public Property BridgeWidth As Double?
    Public Shared ReadOnly BridgeWidth_ As Func(Of Object, Double?) = AddressOf CvDbl
    Public Property MinCornerOffset As Long?
    Public Shared ReadOnly MinCornerOffset_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property MinAngle As Long?
    Public Shared ReadOnly MinAngle_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property MinBridgePerPart As Long?
    Public Shared ReadOnly MinBridgePerPart_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property CodeAsSinglePart As Object = DBNull.Value
    Public Shared ReadOnly CodeAsSinglePart_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property NestPart As Object = DBNull.Value
    Public Shared ReadOnly NestPart_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property CommonLine As Object = DBNull.Value
    Public Shared ReadOnly CommonLine_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property NestAndCodeSinglePart As Object = DBNull.Value
    Public Shared ReadOnly NestAndCodeSinglePart_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property RenameLayers As Boolean?
    Public Shared ReadOnly RenameLayers_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    ''' <summary>
    ''' SmallArea is Object holding CvLong's Long? result, so a number arrives boxed as Long and a
    ''' missing one as Nothing; SequenceSort works the same way. SystemDefault.SmallArea is a
    ''' String. The same field name thus carries three types between the job property, the job
    ''' converter and the system setting.
    ''' </summary>
    Public Property SmallArea As Object = DBNull.Value
    Public Shared ReadOnly SmallArea_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property SequenceSort As Object = DBNull.Value
    Public Shared ReadOnly SequenceSort_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property CreateSummaryReport As Object = DBNull.Value
    Public Shared ReadOnly CreateSummaryReport_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property DefaultFillerQty As Long?
    Public Shared ReadOnly DefaultFillerQty_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property IsIrregularPart As Object = DBNull.Value
    Public Shared ReadOnly IsIrregularPart_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property HasBacksidePart As Object = DBNull.Value
    Public Shared ReadOnly HasBacksidePart_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property LabelInfo5 As String
    Public Shared ReadOnly LabelInfo5_ As Func(Of Object, String) = AddressOf CvStr
    Public Property LabelInfo6 As String
    Public Shared ReadOnly LabelInfo6_ As Func(Of Object, String) = AddressOf CvStr
    Public Property LabelInfo7 As String
    Public Shared ReadOnly LabelInfo7_ As Func(Of Object, String) = AddressOf CvStr
    Public Property LabelInfo8 As String
    Public Shared ReadOnly LabelInfo8_ As Func(Of Object, String) = AddressOf CvStr
    Public Property AssemblyUseMasterSettings As Boolean?
    Public Shared ReadOnly AssemblyUseMasterSettings_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property NestHorzSpacing As String
    Public Shared ReadOnly NestHorzSpacing_ As Func(Of Object, String) = AddressOf CvStr
    Public Property NestVertSpacing As String
    Public Shared ReadOnly NestVertSpacing_ As Func(Of Object, String) = AddressOf CvStr
    Public Property NestLayoutsPerRow As String
    Public Shared ReadOnly NestLayoutsPerRow_ As Func(Of Object, String) = AddressOf CvStr
    Public Property NestSummaryLocation As String
    Public Shared ReadOnly NestSummaryLocation_ As Func(Of Object, String) = AddressOf CvStr
    Public Property NestSummaryLength As String
    Public Shared ReadOnly NestSummaryLength_ As Func(Of Object, String) = AddressOf CvStr
    Public Property BacksideNesting As Object = DBNull.Value
    Public Shared ReadOnly BacksideNesting_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property OpenCartControlCBOKey As String
    Public Shared ReadOnly OpenCartControlCBOKey_ As Func(Of Object, String) = AddressOf CvStr
    Public Property AssemblyLabelsInheritSetting As Long?
    Public Shared ReadOnly AssemblyLabelsInheritSetting_ As Func(Of Object, Long?) = AddressOf CvLong
    ''' <summary>
    ''' From here to HorizontalOnly, and again at RecordLocked, the properties are plain Boolean,
    ''' Integer or Double. Some are fed by nullable converters, such as Boolean? into Boolean. These
    ''' properties cannot record an unset state, and a new record starts them at False, 0 or 0.0.
    ''' </summary>
    Public Property IsPartMultiplierEnabled As Boolean
    Public Shared ReadOnly IsPartMultiplierEnabled_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    ''' <summary>
    ''' PartMultiplier is a plain Integer in both the property and its CvIntOr converter, so it
    ''' never holds a missing value. A fresh record holds 0, so multiplying a quantity by it
    ''' unguarded gives 5 × 0 = 0. IsPartMultiplierEnabled is the separate flag beside it.
    ''' </summary>
    Public Property PartMultiplier As Integer
    Public Shared ReadOnly PartMultiplier_ As Func(Of Object, Integer) = AddressOf CvIntOr
    Public Property DisplayPoint As Integer
    Public Shared ReadOnly DisplayPoint_ As Func(Of Object, Integer) = AddressOf CvIntOr
    Public Property IsTextDisplayLongEdge As Boolean
    Public Shared ReadOnly IsTextDisplayLongEdge_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property IsTextDisplayPartRotation As Boolean
    Public Shared ReadOnly IsTextDisplayPartRotation_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property IsTextDisplayReduceScale As Boolean
    Public Shared ReadOnly IsTextDisplayReduceScale_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    ''' <summary>
    ''' ToleranceAngle and the three scale factors are Double throughout, and each starts at 0.0 on
    ''' a new record. Being binary floating point, they can miss an exact equality test against a
    ''' decimal literal such as 0.1. Compare them within a tolerance instead.
    ''' </summary>
    Public Property ToleranceAngle As Double
    Public Shared ReadOnly ToleranceAngle_ As Func(Of Object, Double) = AddressOf CvDblOr
    Public Property LengthScaleFactor As Double
    Public Shared ReadOnly LengthScaleFactor_ As Func(Of Object, Double) = AddressOf CvDblOr
    Public Property WidthScaleFactor As Double
    Public Shared ReadOnly WidthScaleFactor_ As Func(Of Object, Double) = AddressOf CvDblOr
    Public Property AutoScaleFactor As Double
    Public Shared ReadOnly AutoScaleFactor_ As Func(Of Object, Double) = AddressOf CvDblOr
    Public Property HorizontalOnly As Boolean
    Public Shared ReadOnly HorizontalOnly_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    ''' <summary>
    ''' Six Cluster fields, ClusterName through ClusterExpansion2, are Object with DBNull defaults
    ''' and pass through CvObj untyped. PartRecord repeats the same six with the same types and
    ''' converters. A job and a part compare field by field without conversion, but callers must
    ''' cast on read.
    ''' </summary>
    Public Property ClusterName As Object = DBNull.Value
    Public Shared ReadOnly ClusterName_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property ClusterLocationPoint As Object = DBNull.Value
    Public Shared ReadOnly ClusterLocationPoint_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property ClusterNormalVector As Object = DBNull.Value
    Public Shared ReadOnly ClusterNormalVector_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property ClusterRotation As Object = DBNull.Value
    Public Shared ReadOnly ClusterRotation_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property ClusterExpansion1 As Object = DBNull.Value
    Public Shared ReadOnly ClusterExpansion1_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property ClusterExpansion2 As Object = DBNull.Value
    Public Shared ReadOnly ClusterExpansion2_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property ClusterParts As Integer
    Public Shared ReadOnly ClusterParts_ As Func(Of Object, Integer) = AddressOf CvIntOr
    ''' <summary>
    ''' RecordLocked is a plain Boolean, so it reads False both for an unlocked row and for a new
    ''' record. LockedBy is a separate String, and nothing here ties the two together. A record can
    ''' carry a name while RecordLocked is False, or the reverse.
    ''' </summary>
    Public Property RecordLocked As Boolean
    Public Shared ReadOnly RecordLocked_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property LockedBy As String
    Public Shared ReadOnly LockedBy_ As Func(Of Object, String) = AddressOf CvStr
End Class

''' <summary>A part of a job (PartRecord row).</summary>
Public Class PartRecord
    Inherits EntityBase

    ''' <summary>
    ''' Unlike JobRecord, PartRecord declares no constructor. VB supplies the implicit parameterless
    ''' one, and no copying constructor exists here.
    ''' </summary>
    Friend Overrides ReadOnly Property TableName As String
        Get
            Return "PartRecords"
        End Get
    End Property

    ''' <summary>
    ''' PartGUID and JobGUID are Strings read by CvStr, the same type as JobRecord.JobGUID and
    ''' TagVar.PartGUId. Matching parts to jobs or tag variables is therefore a String comparison
    ''' with no conversion.
    ''' </summary>
    Public Property PartGUID As String
    Public Shared ReadOnly PartGUID_ As Func(Of Object, String) = AddressOf CvStr
    Public Property JobGUID As String
    Public Shared ReadOnly JobGUID_ As Func(Of Object, String) = AddressOf CvStr
    Public Property PartName As String
    Public Shared ReadOnly PartName_ As Func(Of Object, String) = AddressOf CvStr
    Public Property PartMaterial As String
    Public Shared ReadOnly PartMaterial_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' XDim, YDim, ZDim and Qty are text, not numbers, so any arithmetic on them needs a parse.
    ''' That parse depends on culture: Double.Parse("12.5") gives 12.5 under an invariant culture
    ''' but 125 under a German one, where the dot is a group separator.
    ''' </summary>
    Public Property XDim As String
    Public Shared ReadOnly XDim_ As Func(Of Object, String) = AddressOf CvStr
    Public Property YDim As String
    Public Shared ReadOnly YDim_ As Func(Of Object, String) = AddressOf CvStr
    Public Property ZDim As String
    Public Shared ReadOnly ZDim_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' Quantity has a different type in each class: a String on PartRecord, an Object through CvObj
    ''' on Material, and an Object through an Integer? converter on Scrap. Moving a quantity between
    ''' these records needs a conversion each time.
    ''' </summary>
    Public Property Qty As String
    Public Shared ReadOnly Qty_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Description As String
    Public Shared ReadOnly Description_ As Func(Of Object, String) = AddressOf CvStr
    Public Property IgnorePanel As Boolean?
    Public Shared ReadOnly IgnorePanel_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    ''' <summary>
    ''' Backside is Object with a DBNull default and passes through CvObj untyped. JobRecord's
    ''' HasBacksidePart and BacksideNesting are also Object, but their converters return Boolean?.
    ''' </summary>
    Public Property Backside As Object = DBNull.Value
    Public Shared ReadOnly Backside_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property LabelInfo1 As String
    Public Shared ReadOnly LabelInfo1_ As Func(Of Object, String) = AddressOf CvStr
    Public Property LabelInfo2 As String
    Public Shared ReadOnly LabelInfo2_ As Func(Of Object, String) = AddressOf CvStr
    Public Property LabelInfo3 As String
    Public Shared ReadOnly LabelInfo3_ As Func(Of Object, String) = AddressOf CvStr
    Public Property LabelInfo4 As String
    Public Shared ReadOnly LabelInfo4_ As Func(Of Object, String) = AddressOf CvStr
    Public Property CabVisOrCbware As String
    Public Shared ReadOnly CabVisOrCbware_ As Func(Of Object, String) = AddressOf CvStr
    Public Property ManualOrgin As String
    Public Shared ReadOnly ManualOrgin_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Expansion3 As String
    Public Shared ReadOnly Expansion3_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Expansion4 As String
    Public Shared ReadOnly Expansion4_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Expansion5 As String
    Public Shared ReadOnly Expansion5_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Expansion6 As String
    Public Shared ReadOnly Expansion6_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Expansion7 As String
    Public Shared ReadOnly Expansion7_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Expansion8 As String
    Public Shared ReadOnly Expansion8_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Expansion9 As String
    Public Shared ReadOnly Expansion9_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Expansion10 As String
    Public Shared ReadOnly Expansion10_ As Func(Of Object, String) = AddressOf CvStr
    Public Property NumberOfVars As Long?
    Public Shared ReadOnly NumberOfVars_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property PartType As String
    Public Shared ReadOnly PartType_ As Func(Of Object, String) = AddressOf CvStr
    Public Property IsAssembly As Boolean?
    Public Shared ReadOnly IsAssembly_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property AssemblyGUID As String
    Public Shared ReadOnly AssemblyGUID_ As Func(Of Object, String) = AddressOf CvStr
    Public Property DOITFilePrimary As Object = DBNull.Value
    Public Shared ReadOnly DOITFilePrimary_ As Func(Of Object, Object) = AddressOf CvObj
    ''' <summary>
    ''' DOITFilePrimary is Object with a DBNull default, but DOITFileSecondary is a String. A null
    ''' primary therefore reads as DBNull and a null secondary as Nothing. Code treating the pair
    ''' alike must test each one its own way.
    ''' </summary>
    Public Property DOITFileSecondary As String
    Public Shared ReadOnly DOITFileSecondary_ As Func(Of Object, String) = AddressOf CvStr
    Public Property KnowDrawPrim As Object = DBNull.Value
    Public Shared ReadOnly KnowDrawPrim_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property KnowDrawSec As Object = DBNull.Value
    Public Shared ReadOnly KnowDrawSec_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property PostPrim As Object = DBNull.Value
    Public Shared ReadOnly PostPrim_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property PostSec As Object = DBNull.Value
    Public Shared ReadOnly PostSec_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property RotatePart As Boolean?
    Public Shared ReadOnly RotatePart_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    ''' <summary>
    ''' RotateAngle is Integer?, not Long?. RotatePart is a separate flag, so a part can hold an
    ''' angle while RotatePart is False or Nothing; this class does not link them.
    ''' </summary>
    Public Property RotateAngle As Integer?
    Public Shared ReadOnly RotateAngle_ As Func(Of Object, Integer?) = AddressOf CvInt
    Public Property PassedPartName As String
    Public Shared ReadOnly PassedPartName_ As Func(Of Object, String) = AddressOf CvStr
    Public Property PartNum As Long?
    ''' <summary>
    ''' This converter wraps CvLong and replaces a missing result with 0. GetValueOrDefault turns a
    ''' Long? without a value into 0, and CType wraps it back into a Long? that has a value.
    ''' PartNum, though declared Long?, therefore never receives Nothing from this converter. A cell
    ''' giving 42 stays 42, while any input for which CvLong yields Nothing becomes 0, which looks
    ''' the same as a stored 0.
    ''' </summary>
    Public Shared ReadOnly PartNum_ As Func(Of Object, Long?) = Function(v) CType(CvLong(v).GetValueOrDefault, Long?)
    Public Property OrginX As String
    Public Shared ReadOnly OrginX_ As Func(Of Object, String) = AddressOf CvStr
    Public Property OrginY As String
    Public Shared ReadOnly OrginY_ As Func(Of Object, String) = AddressOf CvStr
    Public Property OrginZ As String
    Public Shared ReadOnly OrginZ_ As Func(Of Object, String) = AddressOf CvStr
    Public Property UseSecKnow As Boolean?
    Public Shared ReadOnly UseSecKnow_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property UseSecPost As Boolean?
    Public Shared ReadOnly UseSecPost_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property UseSecDOIT As Boolean?
    Public Shared ReadOnly UseSecDOIT_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    ''' <summary>
    ''' The Inherit flags are Boolean?, like the part's other flags. The record holds each inherit
    ''' flag beside the part's own values, such as KnowDrawPrim, PostPrim and DOITFilePrimary. This
    ''' class never chooses between the inherited and the own value; that choice is left to whoever
    ''' reads the record.
    ''' </summary>
    Public Property InheritJobKnw As Boolean?
    Public Shared ReadOnly InheritJobKnw_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property StartPointLong As Boolean?
    Public Shared ReadOnly StartPointLong_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property InheritLabelData As Boolean?
    Public Shared ReadOnly InheritLabelData_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property CNCFileNameComponent As String
    Public Shared ReadOnly CNCFileNameComponent_ As Func(Of Object, String) = AddressOf CvStr
    Public Property InheritPrimDOIT As Boolean?
    Public Shared ReadOnly InheritPrimDOIT_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property InheritPrimKnow As Boolean?
    Public Shared ReadOnly InheritPrimKnow_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property InheritPrimPost As Boolean?
    Public Shared ReadOnly InheritPrimPost_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property InheritSecDOIT As Boolean?
    Public Shared ReadOnly InheritSecDOIT_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property InheritSecKnow As Boolean?
    Public Shared ReadOnly InheritSecKnow_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property InheritSecPost As Boolean?
    Public Shared ReadOnly InheritSecPost_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    ''' <summary>
    ''' The property is named times, in lower case, as written. It is a Date?, like JobRecord's
    ''' DateCreated, so an unset value stays Nothing rather than Date.MinValue.
    ''' </summary>
    Public Property times As Date?
    Public Shared ReadOnly times_ As Func(Of Object, Date?) = AddressOf CvDate
    Public Property ShapeDone As Boolean?
    Public Shared ReadOnly ShapeDone_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property LabelInfo5 As String
    Public Shared ReadOnly LabelInfo5_ As Func(Of Object, String) = AddressOf CvStr
    Public Property LabelInfo6 As String
    Public Shared ReadOnly LabelInfo6_ As Func(Of Object, String) = AddressOf CvStr
    Public Property LabelInfo7 As String
    Public Shared ReadOnly LabelInfo7_ As Func(Of Object, String) = AddressOf CvStr
    Public Property LabelInfo8 As String
    Public Shared ReadOnly LabelInfo8_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' MaterialID is Long? read by CvLong, the same as on Material and Scrap, so a part's material
    ''' key compares directly with a material's. If either side is Nothing, VB's = on Long? yields
    ''' Nothing, which an If treats as False. A part with no MaterialID therefore matches no
    ''' material.
    ''' </summary>
    Public Property MaterialID As Long?
    Public Shared ReadOnly MaterialID_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property NestPartRotation As Object = DBNull.Value
    Public Shared ReadOnly NestPartRotation_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property FillerQty As Long?
    Public Shared ReadOnly FillerQty_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property OpenCartControlKey As String
    Public Shared ReadOnly OpenCartControlKey_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' Mirror is Object but its converter returns Boolean?, so after a load it holds a boxed
    ''' Boolean or Nothing. MirrorType beside it is untyped through CvObj.
    ''' </summary>
    Public Property Mirror As Object = DBNull.Value
    Public Shared ReadOnly Mirror_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property MirrorType As Object = DBNull.Value
    Public Shared ReadOnly MirrorType_ As Func(Of Object, Object) = AddressOf CvObj
    ''' <summary>
    ''' These are the same six Cluster fields as on JobRecord, with the same Object type, DBNull
    ''' default and CvObj converter.
    ''' </summary>
    Public Property ClusterName As Object = DBNull.Value
    Public Shared ReadOnly ClusterName_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property ClusterLocationPoint As Object = DBNull.Value
    Public Shared ReadOnly ClusterLocationPoint_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property ClusterNormalVector As Object = DBNull.Value
    Public Shared ReadOnly ClusterNormalVector_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property ClusterRotation As Object = DBNull.Value
    Public Shared ReadOnly ClusterRotation_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property ClusterExpansion1 As Object = DBNull.Value
    Public Shared ReadOnly ClusterExpansion1_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property ClusterExpansion2 As Object = DBNull.Value
    Public Shared ReadOnly ClusterExpansion2_ As Func(Of Object, Object) = AddressOf CvObj
End Class

''' <summary>A sheet material (Materials row).</summary>
Public Class Material
    Inherits EntityBase

    ''' <summary>
    ''' Material and Material_Short both return "Materials", so the full and the short shape of a
    ''' material name the same table.
    ''' </summary>
    Friend Overrides ReadOnly Property TableName As String
        Get
            Return "Materials"
        End Get
    End Property

    Public Property MaterialID As Long?
    Public Shared ReadOnly MaterialID_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property MatDesc As Object = DBNull.Value
    Public Shared ReadOnly MatDesc_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property MatCode As String
    Public Shared ReadOnly MatCode_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' Thickness, MinDropOff, YDim, XDim, BridgeWidth, EdgeAllowance and the four side allowances
    ''' are all Strings. MinDropOffY and ScrapCutDistFromPartY, further down, are Objects. Code
    ''' pairing an X value with its Y counterpart meets two types and must convert both.
    ''' </summary>
    Public Property Thickness As String
    Public Shared ReadOnly Thickness_ As Func(Of Object, String) = AddressOf CvStr
    Public Property MinDropOff As String
    Public Shared ReadOnly MinDropOff_ As Func(Of Object, String) = AddressOf CvStr
    Public Property YDim As String
    Public Shared ReadOnly YDim_ As Func(Of Object, String) = AddressOf CvStr
    Public Property XDim As String
    Public Shared ReadOnly XDim_ As Func(Of Object, String) = AddressOf CvStr
    Public Property BridgeWidth As String
    Public Shared ReadOnly BridgeWidth_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' EdgeAllowance is independent of LEdgeAllowance, REdgeAllowance, TEdgeAllowance,
    ''' BEdgeAllowance and IrEdgeAllowance. Setting one changes none of the others, and this class
    ''' does not derive any of them from the rest.
    ''' </summary>
    Public Property EdgeAllowance As String
    Public Shared ReadOnly EdgeAllowance_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Rotation As String
    Public Shared ReadOnly Rotation_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Attribute1 As String
    Public Shared ReadOnly Attribute1_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Attribute2 As String
    Public Shared ReadOnly Attribute2_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Attribute3 As String
    Public Shared ReadOnly Attribute3_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Attribute4 As String
    Public Shared ReadOnly Attribute4_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Attribute5 As String
    Public Shared ReadOnly Attribute5_ As Func(Of Object, String) = AddressOf CvStr
    Public Property DisableScrap As Boolean?
    Public Shared ReadOnly DisableScrap_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property MaterialHandlingCode As String
    Public Shared ReadOnly MaterialHandlingCode_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' Deleted is a Boolean? flag on this shape only. Material_Short has no Deleted property, so a
    ''' list built from Material_Short cannot filter on it without a separate read of the full
    ''' record.
    ''' </summary>
    Public Property Deleted As Boolean?
    Public Shared ReadOnly Deleted_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property LEdgeAllowance As String
    Public Shared ReadOnly LEdgeAllowance_ As Func(Of Object, String) = AddressOf CvStr
    Public Property REdgeAllowance As String
    Public Shared ReadOnly REdgeAllowance_ As Func(Of Object, String) = AddressOf CvStr
    Public Property TEdgeAllowance As String
    Public Shared ReadOnly TEdgeAllowance_ As Func(Of Object, String) = AddressOf CvStr
    Public Property BEdgeAllowance As String
    Public Shared ReadOnly BEdgeAllowance_ As Func(Of Object, String) = AddressOf CvStr
    Public Property CutScrap As Boolean?
    Public Shared ReadOnly CutScrap_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    ''' <summary>
    ''' UseScrap is Object filled by a Boolean? converter, while CutScrap and InventoryScrap beside
    ''' it are Boolean?. After a load, UseScrap holds a boxed Boolean or Nothing, and DBNull only on
    ''' a record never filled.
    ''' </summary>
    Public Property UseScrap As Object = DBNull.Value
    Public Shared ReadOnly UseScrap_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property InventoryScrap As Boolean?
    Public Shared ReadOnly InventoryScrap_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property ScrapCutDistFromPart As String
    Public Shared ReadOnly ScrapCutDistFromPart_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Z0IsTop As Boolean?
    Public Shared ReadOnly Z0IsTop_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property Cost As Object = DBNull.Value
    Public Shared ReadOnly Cost_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property NestType As Object = DBNull.Value
    Public Shared ReadOnly NestType_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property IrEdgeAllowance As Object = DBNull.Value
    Public Shared ReadOnly IrEdgeAllowance_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property JobsPerCart As Object = DBNull.Value
    Public Shared ReadOnly JobsPerCart_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property OpenCartThreshold As Object = DBNull.Value
    Public Shared ReadOnly OpenCartThreshold_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property Qty As Object = DBNull.Value
    Public Shared ReadOnly Qty_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property Priority As Object = DBNull.Value
    Public Shared ReadOnly Priority_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property AltMatDecreaseQty As Boolean?
    Public Shared ReadOnly AltMatDecreaseQty_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property ScrapCutDistFromPartY As Object = DBNull.Value
    Public Shared ReadOnly ScrapCutDistFromPartY_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property ScrapCutDefinition As Object = DBNull.Value
    Public Shared ReadOnly ScrapCutDefinition_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property MinDropOffY As Object = DBNull.Value
    Public Shared ReadOnly MinDropOffY_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property SKOffsetDistance As Object = DBNull.Value
    Public Shared ReadOnly SKOffsetDistance_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property SKXSpacingReal As Object = DBNull.Value
    Public Shared ReadOnly SKXSpacingReal_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property SKYSpacingReal As Object = DBNull.Value
    Public Shared ReadOnly SKYSpacingReal_ As Func(Of Object, Object) = AddressOf CvObj
    ''' <summary>
    ''' SKEqualSpacing and SKEnable are plain Boolean fed through a Boolean? converter, so a new
    ''' Material starts with both False. The spacing values around them are untyped Objects and need
    ''' a cast before any arithmetic.
    ''' </summary>
    Public Property SKEqualSpacing As Boolean
    Public Shared ReadOnly SKEqualSpacing_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property SKXSpacingEQ As Object = DBNull.Value
    Public Shared ReadOnly SKXSpacingEQ_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property SKYSpacingEQ As Object = DBNull.Value
    Public Shared ReadOnly SKYSpacingEQ_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property SKEnable As Boolean
    Public Shared ReadOnly SKEnable_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    ''' <summary>
    ''' The property name scrap_overcut already contains an underscore, so its converter's name ends
    ''' in a single added underscore, scrap_overcut_.
    ''' </summary>
    Public Property scrap_overcut As Object = DBNull.Value
    Public Shared ReadOnly scrap_overcut_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property InventoryToDiffMat As Boolean
    Public Shared ReadOnly InventoryToDiffMat_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property InventoryScrapDiffMat As Object = DBNull.Value
    Public Shared ReadOnly InventoryScrapDiffMat_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property MaterialGUID As Object = DBNull.Value
    Public Shared ReadOnly MaterialGUID_ As Func(Of Object, Object) = AddressOf CvObj
    ''' <summary>
    ''' Take care with underscores here. InventoryToDiffMat_ is the converter of InventoryToDiffMat,
    ''' while InventoryToDiffMat_SwapAxis is a property with its own converter,
    ''' InventoryToDiffMat_SwapAxis_. One missing or extra underscore turns one member's name into
    ''' another's.
    ''' </summary>
    Public Property InventoryToDiffMat_SwapAxis As Boolean
    Public Shared ReadOnly InventoryToDiffMat_SwapAxis_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property TwoSidedMaterial As Boolean
    Public Shared ReadOnly TwoSidedMaterial_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
    Public Property SecondSideMaterial As Object = DBNull.Value
    Public Shared ReadOnly SecondSideMaterial_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property VeneerMatch As Boolean
    Public Shared ReadOnly VeneerMatch_ As Func(Of Object, Boolean?) = AddressOf CvBoolOr
End Class

''' <summary>Code, description and id of a material.</summary>
Public Class Material_Short
    Inherits EntityBase

    ''' <summary>
    ''' Material_Short does not inherit from Material; it is a separate EntityBase with three of
    ''' Material's columns. Each column has the same type and converter as in Material, so a value
    ''' read through either class is the same. An instance of one cannot be passed where the other
    ''' is expected.
    ''' </summary>
    Friend Overrides ReadOnly Property TableName As String
        Get
            Return "Materials"
        End Get
    End Property

    Public Property MaterialID As Long?
    Public Shared ReadOnly MaterialID_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property MatDesc As Object = DBNull.Value
    Public Shared ReadOnly MatDesc_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property MatCode As String
    Public Shared ReadOnly MatCode_ As Func(Of Object, String) = AddressOf CvStr
End Class

''' <summary>The system settings (SystemDefaults row).</summary>
Public Class SystemDefault
    Inherits EntityBase

    ''' <summary>
    ''' SystemDefault is the only entity in this file with no GUID or ID property. Nothing in the
    ''' class identifies one row of settings apart from another.
    ''' </summary>
    Friend Overrides ReadOnly Property TableName As String
        Get
            Return "SystemDefaults"
        End Get
    End Property

    ''' <summary>
    ''' The locations and directories are plain Strings read by CvStr. Nothing here checks that a
    ''' path exists or ends with a separator. Path.Combine handles a missing trailing separator
    ''' where plain concatenation does not.
    ''' </summary>
    Public Property AcadLoc As String
    Public Shared ReadOnly AcadLoc_ As Func(Of Object, String) = AddressOf CvStr
    Public Property RcimLoc As String
    Public Shared ReadOnly RcimLoc_ As Func(Of Object, String) = AddressOf CvStr
    Public Property KnwDwgDir As String
    Public Shared ReadOnly KnwDwgDir_ As Func(Of Object, String) = AddressOf CvStr
    Public Property DOITFileDir As String
    Public Shared ReadOnly DOITFileDir_ As Func(Of Object, String) = AddressOf CvStr
    Public Property GCodeFileDir As String
    Public Shared ReadOnly GCodeFileDir_ As Func(Of Object, String) = AddressOf CvStr
    Public Property DefaultSCNDir As String
    Public Shared ReadOnly DefaultSCNDir_ As Func(Of Object, String) = AddressOf CvStr
    Public Property DefaultDWGDir As String
    Public Shared ReadOnly DefaultDWGDir_ As Func(Of Object, String) = AddressOf CvStr
    Public Property DefaultDXFDir As String
    Public Shared ReadOnly DefaultDXFDir_ As Func(Of Object, String) = AddressOf CvStr
    Public Property OutsideNestLayers As String
    Public Shared ReadOnly OutsideNestLayers_ As Func(Of Object, String) = AddressOf CvStr
    Public Property DOITLayers As String
    Public Shared ReadOnly DOITLayers_ As Func(Of Object, String) = AddressOf CvStr
    Public Property StartPointShiftLayers As String
    Public Shared ReadOnly StartPointShiftLayers_ As Func(Of Object, String) = AddressOf CvStr
    Public Property ZALNENIXPath As String
    Public Shared ReadOnly ZALNENIXPath_ As Func(Of Object, String) = AddressOf CvStr
    Public Property ZALNENIXVersion As String
    Public Shared ReadOnly ZALNENIXVersion_ As Func(Of Object, String) = AddressOf CvStr
    Public Property ZALNENIXFullVersion As String
    Public Shared ReadOnly ZALNENIXFullVersion_ As Func(Of Object, String) = AddressOf CvStr
    Public Property DataBasePath As String
    Public Shared ReadOnly DataBasePath_ As Func(Of Object, String) = AddressOf CvStr
    Public Property LabelFile As String
    Public Shared ReadOnly LabelFile_ As Func(Of Object, String) = AddressOf CvStr
    Public Property SmallArea As String
    Public Shared ReadOnly SmallArea_ As Func(Of Object, String) = AddressOf CvStr
    Public Property GCodeExt As String
    Public Shared ReadOnly GCodeExt_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' SystemDefault's flags all use CvBool, while the job, part and material flags use CvBoolOr.
    ''' WizFormat.MaterialFormat is the only other flag in this file on CvBool. Moving a field
    ''' between these classes changes which helper reads its cells.
    ''' </summary>
    Public Property IsOldFormat As Boolean?
    Public Shared ReadOnly IsOldFormat_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property ScrapManagement As Boolean?
    Public Shared ReadOnly ScrapManagement_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property WmfFile As Boolean?
    Public Shared ReadOnly WmfFile_ As Func(Of Object, Boolean?) = AddressOf CvBool
    ''' <summary>
    ''' RenameLayers appears on both SystemDefault and JobRecord as Boolean?. The system setting
    ''' reads through CvBool, the job copy through CvBoolOr.
    ''' </summary>
    Public Property RenameLayers As Boolean?
    Public Shared ReadOnly RenameLayers_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property MeasurementSystem As Integer?
    Public Shared ReadOnly MeasurementSystem_ As Func(Of Object, Integer?) = AddressOf CvInt
    Public Property DefaultMaterial As String
    Public Shared ReadOnly DefaultMaterial_ As Func(Of Object, String) = AddressOf CvStr
    Public Property DefaultInQueue As String
    Public Shared ReadOnly DefaultInQueue_ As Func(Of Object, String) = AddressOf CvStr
    Public Property DefaultOutQueue As String
    Public Shared ReadOnly DefaultOutQueue_ As Func(Of Object, String) = AddressOf CvStr
    Public Property DefaultStaticQueue As String
    Public Shared ReadOnly DefaultStaticQueue_ As Func(Of Object, String) = AddressOf CvStr
    Public Property DefaultQty As Integer?
    Public Shared ReadOnly DefaultQty_ As Func(Of Object, Integer?) = AddressOf CvInt
    Public Property NameSpace1 As Integer?
    Public Shared ReadOnly NameSpace1_ As Func(Of Object, Integer?) = AddressOf CvInt
    Public Property NameSpace2 As Integer?
    Public Shared ReadOnly NameSpace2_ As Func(Of Object, Integer?) = AddressOf CvInt
    Public Property NameSpace3 As Integer?
    Public Shared ReadOnly NameSpace3_ As Func(Of Object, Integer?) = AddressOf CvInt
    Public Property NameSpace4 As Integer?
    Public Shared ReadOnly NameSpace4_ As Func(Of Object, Integer?) = AddressOf CvInt
    Public Property NameSpace5 As Integer?
    Public Shared ReadOnly NameSpace5_ As Func(Of Object, Integer?) = AddressOf CvInt
    Public Property AxesIdentifier As Boolean?
    Public Shared ReadOnly AxesIdentifier_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property UseDelimiter As Boolean?
    Public Shared ReadOnly UseDelimiter_ As Func(Of Object, Boolean?) = AddressOf CvBool
    ''' <summary>
    ''' DelimiterStandard is a number and DelimiterOther is text, with UseDelimiter as the flag
    ''' beside them. The class enforces no link among the three, so each can be set without regard
    ''' to the others.
    ''' </summary>
    Public Property DelimiterStandard As Integer?
    Public Shared ReadOnly DelimiterStandard_ As Func(Of Object, Integer?) = AddressOf CvInt
    Public Property DelimiterOther As String
    Public Shared ReadOnly DelimiterOther_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' SystemDefault has ten MatAttrib Strings, while Material has only Attribute1 to Attribute5.
    ''' This class does not map one set onto the other.
    ''' </summary>
    Public Property MatAttrib1 As String
    Public Shared ReadOnly MatAttrib1_ As Func(Of Object, String) = AddressOf CvStr
    Public Property MatAttrib2 As String
    Public Shared ReadOnly MatAttrib2_ As Func(Of Object, String) = AddressOf CvStr
    Public Property MatAttrib3 As String
    Public Shared ReadOnly MatAttrib3_ As Func(Of Object, String) = AddressOf CvStr
    Public Property MatAttrib4 As String
    Public Shared ReadOnly MatAttrib4_ As Func(Of Object, String) = AddressOf CvStr
    Public Property MatAttrib5 As String
    Public Shared ReadOnly MatAttrib5_ As Func(Of Object, String) = AddressOf CvStr
    Public Property MatAttrib6 As String
    Public Shared ReadOnly MatAttrib6_ As Func(Of Object, String) = AddressOf CvStr
    Public Property MatAttrib7 As String
    Public Shared ReadOnly MatAttrib7_ As Func(Of Object, String) = AddressOf CvStr
    Public Property MatAttrib8 As String
    Public Shared ReadOnly MatAttrib8_ As Func(Of Object, String) = AddressOf CvStr
    Public Property MatAttrib9 As String
    Public Shared ReadOnly MatAttrib9_ As Func(Of Object, String) = AddressOf CvStr
    Public Property MatAttrib10 As String
    Public Shared ReadOnly MatAttrib10_ As Func(Of Object, String) = AddressOf CvStr
    Public Property TurnOffThoughtBubbleHelp As Boolean?
    Public Shared ReadOnly TurnOffThoughtBubbleHelp_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property ShapeDoneFolder As String
    Public Shared ReadOnly ShapeDoneFolder_ As Func(Of Object, String) = AddressOf CvStr
    Public Property ShapeDone As Boolean?
    Public Shared ReadOnly ShapeDone_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property AutoNestPartsPath As String
    Public Shared ReadOnly AutoNestPartsPath_ As Func(Of Object, String) = AddressOf CvStr
    Public Property OutsideLayerPrefix As Boolean?
    Public Shared ReadOnly OutsideLayerPrefix_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property EnableTiaraSS As Boolean?
    Public Shared ReadOnly EnableTiaraSS_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property EnableMaterialHandling As Boolean?
    Public Shared ReadOnly EnableMaterialHandling_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property EnableGCodeScanning As Boolean?
    Public Shared ReadOnly EnableGCodeScanning_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property DefaultPrinter As String
    Public Shared ReadOnly DefaultPrinter_ As Func(Of Object, String) = AddressOf CvStr
    Public Property AutoPrintLimitCheckRpt As Boolean?
    Public Shared ReadOnly AutoPrintLimitCheckRpt_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property IncludeDynVars As Boolean?
    Public Shared ReadOnly IncludeDynVars_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property EnablePartPreview As Boolean?
    Public Shared ReadOnly EnablePartPreview_ As Func(Of Object, Boolean?) = AddressOf CvBool
    ''' <summary>
    ''' MatDescCode is Object holding CvLong's Long? result, so a loaded value is a boxed Long or
    ''' Nothing, and DBNull only before any load.
    ''' </summary>
    Public Property MatDescCode As Object = DBNull.Value
    Public Shared ReadOnly MatDescCode_ As Func(Of Object, Long?) = AddressOf CvLong
    ''' <summary>
    ''' The window and splitter sizes are Long?. A Windows Forms size is an Integer, so assigning
    ''' one of these to a control needs a narrowing conversion and a HasValue test first, because a
    ''' Nothing value has no size.
    ''' </summary>
    Public Property WindowWidth As Long?
    Public Shared ReadOnly WindowWidth_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property WindowHeight As Long?
    Public Shared ReadOnly WindowHeight_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property lvJobsHeight As Long?
    Public Shared ReadOnly lvJobsHeight_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property dgPartsHeight As Long?
    Public Shared ReadOnly dgPartsHeight_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property SplitContainerDistance As Long?
    Public Shared ReadOnly SplitContainerDistance_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property PAGMaterials As Long?
    Public Shared ReadOnly PAGMaterials_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property ContinuousJobId As Boolean?
    Public Shared ReadOnly ContinuousJobId_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property SubfolderCodeSingleDWGs As Boolean?
    Public Shared ReadOnly SubfolderCodeSingleDWGs_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property SubfolderLabels As Boolean?
    Public Shared ReadOnly SubfolderLabels_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property SubfolderNestedDWGs As Boolean?
    Public Shared ReadOnly SubfolderNestedDWGs_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property SubfolderReports As Boolean?
    Public Shared ReadOnly SubfolderReports_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property DefaultImpWizard As String
    Public Shared ReadOnly DefaultImpWizard_ As Func(Of Object, String) = AddressOf CvStr
    Public Property ShowPartProperties As Boolean?
    Public Shared ReadOnly ShowPartProperties_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property TouchNPrintLabel As String
    Public Shared ReadOnly TouchNPrintLabel_ As Func(Of Object, String) = AddressOf CvStr
    Public Property DefMatNewMaterials As String
    Public Shared ReadOnly DefMatNewMaterials_ As Func(Of Object, String) = AddressOf CvStr
End Class

''' <summary>A dynamic variable of a job.</summary>
Public Class DynVar
    Inherits EntityBase

    Friend Overrides ReadOnly Property TableName As String
        Get
            Return "DynVars"
        End Get
    End Property

    Public Property DynGUID As String
    Public Shared ReadOnly DynGUID_ As Func(Of Object, String) = AddressOf CvStr
    Public Property JobGUID As String
    Public Shared ReadOnly JobGUID_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' DynVarName and VarValue are Objects with DBNull defaults, while TagVar's VarName and
    ''' VarValue are Strings. Code handling both kinds of variable must test DBNull on one and
    ''' Nothing on the other.
    ''' </summary>
    Public Property DynVarName As Object = DBNull.Value
    Public Shared ReadOnly DynVarName_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property VarValue As Object = DBNull.Value
    Public Shared ReadOnly VarValue_ As Func(Of Object, Object) = AddressOf CvObj
    ''' <summary>
    ''' SortID is Long?, so an ordering by it must place Nothing somewhere. The default comparer for
    ''' Nullable keys, which LINQ's OrderBy uses, puts Nothing before every value.
    ''' </summary>
    Public Property SortID As Long?
    Public Shared ReadOnly SortID_ As Func(Of Object, Long?) = AddressOf CvLong
End Class

''' <summary>A tagged variable of a part.</summary>
Public Class TagVar
    Inherits EntityBase

    Friend Overrides ReadOnly Property TableName As String
        Get
            Return "TagVars"
        End Get
    End Property

    Public Property TaggedVarGUID As String
    Public Shared ReadOnly TaggedVarGUID_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' PartGUId differs from PartRecord.PartGUID only in case. VB source accepts either spelling,
    ''' but reflection lookups by name are case-sensitive by default and must use PartGUId for this
    ''' class.
    ''' </summary>
    Public Property PartGUId As String
    Public Shared ReadOnly PartGUId_ As Func(Of Object, String) = AddressOf CvStr
    Public Property VarName As String
    Public Shared ReadOnly VarName_ As Func(Of Object, String) = AddressOf CvStr
    Public Property VarValue As String
    Public Shared ReadOnly VarValue_ As Func(Of Object, String) = AddressOf CvStr
    Public Property VarFormula As String
    Public Shared ReadOnly VarFormula_ As Func(Of Object, String) = AddressOf CvStr
    Public Property SortID As Long?
    Public Shared ReadOnly SortID_ As Func(Of Object, Long?) = AddressOf CvLong
End Class

''' <summary>A scrap piece or alternate sheet size of a material (StockType "1").</summary>
Public Class Scrap
    Inherits EntityBase

    Friend Overrides ReadOnly Property TableName As String
        Get
            Return "Scraps"
        End Get
    End Property

    ''' <summary>Where a scrap piece is kept.</summary>
    Public Enum eMaterialLocation
        ''' <summary>
        ''' The values are set explicitly. meInTrolley is 0, which is also what an unassigned
        ''' eMaterialLocation variable holds. CType from an integer accepts numbers other than 0 and
        ''' 1 without error and gives an unnamed value.
        ''' </summary>
        meInTrolley = 0
        meOutTrolley = 1
    End Enum

    Public Property ScrapID As Long?
    Public Shared ReadOnly ScrapID_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property MaterialID As Long?
    Public Shared ReadOnly MaterialID_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property YDim As String
    Public Shared ReadOnly YDim_ As Func(Of Object, String) = AddressOf CvStr
    Public Property XDim As String
    Public Shared ReadOnly XDim_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' Qty is Object holding CvInt's Integer? result, while Priority beside it is a plain Integer?
    ''' on the same helper. After a load, Qty holds a boxed Integer or Nothing, and DBNull only on a
    ''' record never filled.
    ''' </summary>
    Public Property Qty As Object = DBNull.Value
    Public Shared ReadOnly Qty_ As Func(Of Object, Integer?) = AddressOf CvInt
    Public Property Priority As Integer?
    Public Shared ReadOnly Priority_ As Func(Of Object, Integer?) = AddressOf CvInt
    Public Property Description As String
    Public Shared ReadOnly Description_ As Func(Of Object, String) = AddressOf CvStr
    Public Property MaterialCode As String
    Public Shared ReadOnly MaterialCode_ As Func(Of Object, String) = AddressOf CvStr
    ''' <summary>
    ''' StockType passes through CvObj untyped, so its type is whatever the cell holds. If the cell
    ''' holds the text "1", Object.Equals against the integer 1 is False, while VB's late-bound =
    ''' converts types and gives True.
    ''' </summary>
    Public Property StockType As Object = DBNull.Value
    Public Shared ReadOnly StockType_ As Func(Of Object, Object) = AddressOf CvObj
    Public Property Cost As Object = DBNull.Value
    Public Shared ReadOnly Cost_ As Func(Of Object, Object) = AddressOf CvObj
End Class

''' <summary>An outside-nest layer.</summary>
Public Class OutsideLayer
    Inherits EntityBase

    Friend Overrides ReadOnly Property TableName As String
        Get
            Return "OutsideLayers"
        End Get
    End Property

    ''' <summary>
    ''' LayerName and OutsideLayerName are two independent Strings. Priority is Long? here but
    ''' Integer? on Scrap, so mixing the two priorities needs a conversion.
    ''' </summary>
    Public Property OutsideLayerGUID As String
    Public Shared ReadOnly OutsideLayerGUID_ As Func(Of Object, String) = AddressOf CvStr
    Public Property LayerName As String
    Public Shared ReadOnly LayerName_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Priority As Long?
    Public Shared ReadOnly Priority_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property OutsideLayerName As String
    Public Shared ReadOnly OutsideLayerName_ As Func(Of Object, String) = AddressOf CvStr
End Class

''' <summary>A layer included in nesting.</summary>
Public Class IncLayer
    Inherits EntityBase

    Friend Overrides ReadOnly Property TableName As String
        Get
            Return "IncLayers"
        End Get
    End Property

    ''' <summary>
    ''' IncLayer and ExcLayer have matching members except for the name of the GUID field and the
    ''' table. They share no base other than EntityBase, so code that treats both alike needs a
    ''' branch for each or lookups by name.
    ''' </summary>
    Public Property IncLayerGUID As String
    Public Shared ReadOnly IncLayerGUID_ As Func(Of Object, String) = AddressOf CvStr
    Public Property LayerName As String
    Public Shared ReadOnly LayerName_ As Func(Of Object, String) = AddressOf CvStr
    Public Property ParameterSet As String
    Public Shared ReadOnly ParameterSet_ As Func(Of Object, String) = AddressOf CvStr
End Class

''' <summary>A layer excluded from nesting.</summary>
Public Class ExcLayer
    Inherits EntityBase

    Friend Overrides ReadOnly Property TableName As String
        Get
            Return "ExcLayers"
        End Get
    End Property

    ''' <summary>
    ''' The GUID name differs, ExcLayerGUID here and IncLayerGUID on IncLayer. LayerName and
    ''' ParameterSet have the same names and types in both classes.
    ''' </summary>
    Public Property ExcLayerGUID As String
    Public Shared ReadOnly ExcLayerGUID_ As Func(Of Object, String) = AddressOf CvStr
    Public Property LayerName As String
    Public Shared ReadOnly LayerName_ As Func(Of Object, String) = AddressOf CvStr
    Public Property ParameterSet As String
    Public Shared ReadOnly ParameterSet_ As Func(Of Object, String) = AddressOf CvStr
End Class

''' <summary>A saved import-wizard format.</summary>
Public Class WizFormat
    Inherits EntityBase

    Friend Overrides ReadOnly Property TableName As String
        Get
            Return "WizFormats"
        End Get
    End Property

    ''' <summary>
    ''' FormatID is Long? read by CvLong. FormatName and Name are separate String properties; the
    ''' class keeps them apart, so setting one leaves the other unchanged.
    ''' </summary>
    Public Property FormatID As Long?
    Public Shared ReadOnly FormatID_ As Func(Of Object, Long?) = AddressOf CvLong
    Public Property FormatName As String
    Public Shared ReadOnly FormatName_ As Func(Of Object, String) = AddressOf CvStr
    Public Property FormatSpec As String
    Public Shared ReadOnly FormatSpec_ As Func(Of Object, String) = AddressOf CvStr
    Public Property MaterialFormat As Boolean?
    Public Shared ReadOnly MaterialFormat_ As Func(Of Object, Boolean?) = AddressOf CvBool
    Public Property Name As String
    Public Shared ReadOnly Name_ As Func(Of Object, String) = AddressOf CvStr
End Class

''' <summary>A job folder.</summary>
Public Class FolderStructure
    Inherits EntityBase

    Friend Overrides ReadOnly Property TableName As String
        Get
            Return "FolderStructures"
        End Get
    End Property

    ''' <summary>
    ''' FolderGUID is a String read by CvStr, the same type as JobRecord.FolderGUID, so a job's
    ''' folder compares directly with this key.
    ''' </summary>
    Public Property FolderGUID As String
    Public Shared ReadOnly FolderGUID_ As Func(Of Object, String) = AddressOf CvStr
    Public Property FolderName As String
    Public Shared ReadOnly FolderName_ As Func(Of Object, String) = AddressOf CvStr
    Public Property FolderDesc As String
    Public Shared ReadOnly FolderDesc_ As Func(Of Object, String) = AddressOf CvStr
    Public Property CreateDate As Date?
    Public Shared ReadOnly CreateDate_ As Func(Of Object, Date?) = AddressOf CvDate
    ''' <summary>
    ''' SubordinateTo is a String of the same type as FolderGUID, and Level is a separate Integer?.
    ''' The class does not derive one from the other, so they can disagree if only one of them is
    ''' updated.
    ''' </summary>
    Public Property SubordinateTo As String
    Public Shared ReadOnly SubordinateTo_ As Func(Of Object, String) = AddressOf CvStr
    Public Property Level As Integer?
    Public Shared ReadOnly Level_ As Func(Of Object, Integer?) = AddressOf CvInt
End Class
