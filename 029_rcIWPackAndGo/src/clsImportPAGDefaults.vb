' Keeps 23 on/off choices for what a pack-and-go import brings in, and saves them to or loads them
' from the current user's registry as one packed integer. Each flag owns one bit: the flag at
' index i in the order of boolArr maps to bit value 2^i, through the 1-based SetBit and ExamineBit
' helpers. The constructor only computes the packed form of the built-in defaults. Callers must
' call UpdateValuesFromRegistry to pick up stored choices, and SaveValuesToRegistry to keep
' property changes.
Option Explicit On
Option Strict Off

Imports Microsoft.Win32

Public Class clsImportPAGDefaults

    Private _JobRecordSet As Boolean = True
    Private _KnowledgeDrawings As Boolean = True
    Private _DOITFiles As Boolean = True
    Private _PostProcessor As Boolean = True
    Private _DynamicVariables As Boolean = True
    Private _PartRecordSet As Boolean = True
    Private _MaterialData As Boolean = True
    Private _SystemDefaults As Boolean = True
    Private _TaggedVariables As Boolean = True
    Private _StartupDrawing As Boolean = True
    Private _RegistryEntries As Boolean = False
    Private _InQueueFiles As Boolean = False
    Private _JobOutputFiles As Boolean = False
    Private _PartDrawings As Boolean = True
    Private _OutsideLayerlist As Boolean = True
    Private _IncludeLayerlist As Boolean = True
    Private _ExcludeLayerlist As Boolean = True
    Private _ImportWizards As Boolean = False
    Private _Scrap As Boolean = True
    Private _NCVarFile As Boolean = False
    Private _SavedImportFormats As Boolean = True
    Private _ProductVersions As Boolean = False
    Private _RCIMLabelTemplates As Boolean = False

    ''' <summary>
    ''' Built from the fields' initial values at construction, so it captures the built-in defaults
    ''' and not later property changes. Its order must match the ba indices in
    ''' UpdateValuesFromRegistry and SaveValuesToRegistry, or a default would land on the wrong bit.
    ''' </summary>
    Private boolArr() As Boolean = {_JobRecordSet, _KnowledgeDrawings, _DOITFiles, _PostProcessor, _DynamicVariables, _
                                    _PartRecordSet, _MaterialData, _SystemDefaults, _TaggedVariables, _StartupDrawing, _
                                    _RegistryEntries, _InQueueFiles, _JobOutputFiles, _PartDrawings, _OutsideLayerlist, _
                                    _IncludeLayerlist, _ExcludeLayerlist, _ImportWizards, _Scrap, _NCVarFile, _
                                    _SavedImportFormats, _ProductVersions, _RCIMLabelTemplates}
    ''' <summary>
    ''' Packed form of the built-in defaults, filled by the constructor and used when the registry
    ''' holds no value. With the initial values above it is 1434623 (hex 15E3FF): bit values 2^0
    ''' through 2^9, 2^13 through 2^16, 2^18 and 2^20 are set.
    ''' </summary>
    Private intDefaults As Integer = 0
    Property JobRecordSet() As Boolean

        Set(ByVal Value As Boolean)
            _JobRecordSet = Value
        End Set

        Get
            Return _JobRecordSet
        End Get

    End Property


    Property KnowledgeDrawings() As Boolean

        Set(ByVal Value As Boolean)
            _KnowledgeDrawings = Value
        End Set

        Get
            Return _KnowledgeDrawings
        End Get

    End Property

    Property DOITFiles() As Boolean
        Set(ByVal Value As Boolean)
            _DOITFiles = Value
        End Set

        Get
            Return _DOITFiles
        End Get
    End Property
    Property PostProcessor() As Boolean
        Set(ByVal Value As Boolean)
            _PostProcessor = Value
        End Set

        Get
            Return _PostProcessor
        End Get
    End Property

    Property DynamicVariables() As Boolean
        Set(ByVal Value As Boolean)
            _DynamicVariables = Value
        End Set

        Get
            Return _DynamicVariables
        End Get
    End Property

    Property PartRecordSet() As Boolean

        Set(ByVal Value As Boolean)
            _PartRecordSet = Value
        End Set

        Get
            Return _PartRecordSet
        End Get

    End Property

    Property MaterialData() As Boolean

        Set(ByVal Value As Boolean)
            _MaterialData = Value
        End Set

        Get
            Return _MaterialData
        End Get

    End Property

    Property SystemDefaults() As Boolean

        Set(ByVal Value As Boolean)
            _SystemDefaults = Value
        End Set

        Get
            Return _SystemDefaults
        End Get

    End Property

    Property TaggedVariables() As Boolean

        Set(ByVal Value As Boolean)
            _TaggedVariables = Value
        End Set

        Get
            Return _TaggedVariables
        End Get

    End Property

    Property StartupDrawing() As Boolean

        Set(ByVal Value As Boolean)
            _StartupDrawing = Value
        End Set

        Get
            Return _StartupDrawing
        End Get

    End Property

    Property RegistryEntries() As Boolean

        Set(ByVal Value As Boolean)
            _RegistryEntries = Value
        End Set

        Get
            Return _RegistryEntries
        End Get

    End Property

    Property InQueueFiles() As Boolean

        Set(ByVal Value As Boolean)
            _InQueueFiles = Value
        End Set

        Get
            Return _InQueueFiles
        End Get

    End Property

    Property JobOutputFiles() As Boolean

        Set(ByVal Value As Boolean)
            _JobOutputFiles = Value
        End Set

        Get
            Return _JobOutputFiles
        End Get

    End Property

    Property PartDrawings() As Boolean

        Set(ByVal Value As Boolean)
            _PartDrawings = Value
        End Set

        Get
            Return _PartDrawings
        End Get

    End Property

    Property OutsideLayerlist() As Boolean

        Set(ByVal Value As Boolean)
            _OutsideLayerlist = Value
        End Set

        Get
            Return _OutsideLayerlist
        End Get

    End Property

    Property IncludeLayerlist() As Boolean

        Set(ByVal Value As Boolean)
            _IncludeLayerlist = Value
        End Set

        Get
            Return _IncludeLayerlist
        End Get

    End Property

    Property ExcludeLayerlist() As Boolean

        Set(ByVal Value As Boolean)
            _ExcludeLayerlist = Value
        End Set

        Get
            Return _ExcludeLayerlist
        End Get

    End Property

    Property ImportWizards() As Boolean

        Set(ByVal Value As Boolean)
            _ImportWizards = Value
        End Set

        Get
            Return _ImportWizards
        End Get

    End Property

    Property Scrap() As Boolean

        Set(ByVal Value As Boolean)
            _Scrap = Value
        End Set

        Get
            Return _Scrap
        End Get

    End Property

    Property NCVarFile() As Boolean

        Set(ByVal Value As Boolean)
            _NCVarFile = Value
        End Set

        Get
            Return _NCVarFile
        End Get

    End Property

    Property ProductVersions() As Boolean

        Set(ByVal Value As Boolean)
            _ProductVersions = Value
        End Set

        Get
            Return _ProductVersions
        End Get

    End Property

    Property SavedImportFormats() As Boolean

        Set(ByVal Value As Boolean)
            _SavedImportFormats = Value
        End Set

        Get
            Return _SavedImportFormats
        End Get

    End Property

    Property RCIMLabelTemplates() As Boolean
        Set(ByVal Value As Boolean)
            _RCIMLabelTemplates = Value
        End Set

        Get
            Return _RCIMLabelTemplates
        End Get
    End Property


    Public Sub UpdateValuesFromRegistry()

        Dim intRegKeyValue As Integer

        ' One bit per flag, 23 in all; the largest bit value, 2^22 = 4194304, fits easily in an
        ' Integer.
        Dim ba As New BitArray(23)

        ' The built-in defaults apply when the value name or the key itself is missing. A value
        ' that is not numeric makes CInt throw, and nothing here catches it.
        intRegKeyValue = CInt(If(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "importPAGDefaultValues", intDefaults), intDefaults))

        For i As Integer = 0 To ba.Length - 1

            ' ExamineBit takes 1-based bit numbers, hence i + 1. Example: with the default
            ' 1434623, bit 11 (value 1024) is clear, so ba(10) and RegistryEntries come out False;
            ' bit 14 (value 8192) is set, so ba(13) and PartDrawings come out True.
            ba(i) = ExamineBit(intRegKeyValue, i + 1)

        Next

        For i As Integer = 0 To ba.Count - 1

            If ba(i) = False Then

                ba(i) = False

            End If

        Next

        ' These assignments write the fields directly, skipping the property setters, and replace
        ' every flag: any bit that is clear in the stored integer turns the matching flag off.
        _JobRecordSet = ba(0)
        _KnowledgeDrawings = ba(1)
        _DOITFiles = ba(2)
        _PostProcessor = ba(3)
        _DynamicVariables = ba(4)
        _PartRecordSet = ba(5)
        _MaterialData = ba(6)
        _SystemDefaults = ba(7)
        _TaggedVariables = ba(8)
        _StartupDrawing = ba(9)
        _RegistryEntries = ba(10)
        _InQueueFiles = ba(11)
        _JobOutputFiles = ba(12)
        _PartDrawings = ba(13)
        _OutsideLayerlist = ba(14)
        _IncludeLayerlist = ba(15)
        _ExcludeLayerlist = ba(16)
        _ImportWizards = ba(17)
        _Scrap = ba(18)
        _NCVarFile = ba(19)
        _SavedImportFormats = ba(20)
        _ProductVersions = ba(21)
        _RCIMLabelTemplates = ba(22)

    End Sub

    Public Sub SaveValuesToRegistry()

        Dim ba As New BitArray(23)
        ' Starts at zero so that only the bits of true flags end up set. Example: with only
        ' JobRecordSet and Scrap true, the loop sets bits 1 and 19, giving 1 + 262144 = 262145.
        Dim intSaveThis As Integer = 0
        ba(0) = _JobRecordSet
        ba(1) = _KnowledgeDrawings
        ba(2) = _DOITFiles
        ba(3) = _PostProcessor
        ba(4) = _DynamicVariables
        ba(5) = _PartRecordSet
        ba(6) = _MaterialData
        ba(7) = _SystemDefaults
        ba(8) = _TaggedVariables
        ba(9) = _StartupDrawing
        ba(10) = _RegistryEntries
        ba(11) = _InQueueFiles
        ba(12) = _JobOutputFiles
        ba(13) = _PartDrawings
        ba(14) = _OutsideLayerlist
        ba(15) = _IncludeLayerlist
        ba(16) = _ExcludeLayerlist
        ba(17) = _ImportWizards
        ba(18) = _Scrap
        ba(19) = _NCVarFile
        ba(20) = _SavedImportFormats
        ba(21) = _ProductVersions
        ba(22) = _RCIMLabelTemplates

        For i As Integer = 0 To ba.Length - 1

            If ba(i) = True Then


                SetBit(intSaveThis, i + 1)

            End If


        Next

        ' An Integer is written as a DWORD value, and Registry.SetValue creates the key if it does
        ' not exist. Reading it back with UpdateValuesFromRegistry restores the same 23 flags.
        Registry.SetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "importPAGDefaultValues", intSaveThis)

    End Sub

    ''' <summary>
    ''' MyByte and MyBit are untyped, so with Option Strict Off they are Object and the arithmetic
    ''' is late-bound. MyBit is 1-based: MyBit 3 gives 2^2 = 4. The ^ operator returns a Double,
    ''' which is converted to Integer on assignment. MyByte is ByRef, so the caller's variable
    ''' (intDefaults in the constructor) receives the OR-ed result.
    ''' </summary>
    Public Sub SetBit(ByRef MyByte, ByVal MyBit)
        Dim MyNewByte As Integer
        MyNewByte = 2 ^ (MyBit - 1)
        MyByte = MyByte Or MyNewByte
    End Sub

    ''' <summary>
    ''' Returns True when the 1-based bit MyBit is set in MyByte. Example: MyByte 5 (binary 101)
    ''' gives True for MyBit 1 and 3 and False for MyBit 2. For the 23 bits used here, a set bit
    ''' always masks to a positive value, so the &gt; 0 test holds.
    ''' </summary>
    Public Function ExamineBit(ByVal MyByte, ByVal MyBit) As Boolean
        Dim Result As Boolean
        Dim MyBitByte As Integer
        MyBitByte = 2 ^ (MyBit - 1)
        Result = (MyByte And MyBitByte) > 0
        Return (Result)
    End Function


    ''' <summary>
    ''' Only builds intDefaults from boolArr. It leaves the properties at their built-in values and
    ''' does not read the registry.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        For i As Integer = 0 To boolArr.Length - 1

            If boolArr(i) = True Then
                SetBit(intDefaults, i + 1)
            End If

        Next

    End Sub

End Class
