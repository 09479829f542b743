' Holds one imported part record as a set of read/write values, mostly strings, whose names cover
' dimensions, quantity, label lines, files, origin, rotation, job settings and a few flags. Almost
' every property stores and returns its value unchanged. Only Qty, FillerQty and JobPrintSingle
' alter what they are given: Qty truncates, FillerQty converts to Integer and JobPrintSingle
' narrows to Boolean. ImportedDataItems.AddItem copies each property into a new instance, and its
' Add overloads fill one from separate values, so a property added here must also be added there
' to be carried along. The Cluster fields at the end are set only by the longest Add overload.
Imports System.Runtime.InteropServices
''' <summary>
''' The ProgId attribute gives COM clients the name ImportedDataItem_NET.ImportedDataItem to create
''' this class by. Every property is an independent get/set pair, so an instance can be filled in
''' any order with no required call sequence.
''' </summary>
<ProgId("ImportedDataItem_NET.ImportedDataItem")> Public Class ImportedDataItem
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string, so reading a text property that was
    ''' never set returns Nothing; the Boolean, Short and Integer fields start at False or 0.
    ''' </summary>
    Private mPartName As String
    Private mPartMaterial As String
    Private mXDim As String
    Private mYDim As String
    Private mZDim As String
    Private mQty As String
    Private mDescription As String
    Private mIgnorePanel As String
    Private mBackside As String
    Private mLabelInfo1 As String
    Private mLabelInfo2 As String
    Private mLabelInfo3 As String
    Private mLabelInfo4 As String
    Private mCabvisOrCbware As String
    Private mManualOrgin As String
    Private mLabelInfo5 As String
    Private mLabelInfo6 As String
    Private mLabelInfo7 As String
    Private mLabelInfo8 As String
    Private mExpansion7 As String
    Private mExpansion8 As String
    Private mExpansion9 As String
    Private mExpansion10 As String
    Private mNumberOfVars As String
    Private mPartType As String
    Private mIsAssembly As String
    Private mAssemblyGUID As String
    Private mDOITFilePrimary As String
    Private mDOITFileSecondary As String
    Private mKnowDrawPrim As String
    Private mKnowDrawSec As String
    Private mPostPrim As String
    Private mPostSec As String
    Private mRotatePart As String
    Private mRotateAngle As String
    Private mPassedPartName As String
    Private mPartNum As String
    Private mOrginX As String
    Private mOrginY As String
    Private mOrginZ As String
    Private mUseSecKnow As String
    Private mUseSecPost As String
    Private mUseSecDOIT As String
    Private mInheritJobKnw As String
    Private mStartPointLong As String
    Private mInheritLabelData As String
    Private mCNCFileNameComponent As String
    Private mInheritPrimDOIT As String
    Private mInheritPrimKnow As String
    Private mInheritPrimPost As String
    'local variable(s) to hold property value(s)
    Private mvarJobDOITFile As String 'local copy
    Private mvarJobKNOWFile As String 'local copy
    ''' <summary>
    ''' Short field behind JobPrintNests, kept as a number while most other settings here are text.
    ''' </summary>
    Private mvarJobPrintNests As Short 'local copy
    ''' <summary>
    ''' A Boolean even though the public JobPrintSingle property is a Short; the conversion between
    ''' the two happens inside that property.
    ''' </summary>
    Private mvarJobPrintSingle As Boolean 'local copy
    Private mvarJobPostProcessor As String 'local copy
    Private mvarJobName As String 'local copy
    Private mShapeDone As Boolean
    ''' <summary>
    ''' Held as Integer although FillerQty is exposed as String, so a value passes through numeric
    ''' conversion on the way in and back to text on the way out.
    ''' </summary>
    Private mFillerQty As Integer
    Private mPartNestRotation As String
    Private mMirror As Boolean
    Private mMirrorType As String
    ''' <summary>
    ''' Plain Boolean flag with no side effects; AddItem and both Add overloads copy it like any
    ''' other value.
    ''' </summary>
    Public Property ShapeDone() As Boolean
        Get
            ShapeDone = mShapeDone
        End Get
        Set(ByVal Value As Boolean)
            mShapeDone = Value
        End Set
    End Property
    ''' <summary>
    ''' The job values live on each item rather than in a shared object, so every item added through
    ''' ImportedDataItems carries its own copy of them.
    ''' </summary>
    Public Property JobName() As String
        Get
            'used when retrieving value of a property, on the right side of an assignment.
            'Syntax: Debug.Print X.JobName
            JobName = mvarJobName
        End Get
        Set(ByVal Value As String)
            'used when assigning a value to the property, on the left side of an assignment.
            'Syntax: X.JobName = 5
            mvarJobName = Value
        End Set
    End Property
    Public Property JobPostProcessor() As String
        Get
            'used when retrieving value of a property, on the right side of an assignment.
            'Syntax: Debug.Print X.JobPostProcessor
            JobPostProcessor = mvarJobPostProcessor
        End Get
        Set(ByVal Value As String)
            'used when assigning a value to the property, on the left side of an assignment.
            'Syntax: X.JobPostProcessor = 5
            mvarJobPostProcessor = Value
        End Set
    End Property
    ''' <summary>
    ''' Relies on implicit conversion between Short and the Boolean field, which only compiles with
    ''' Option Strict Off. Setting 0 reads back as 0, while any other number, such as 5, is stored
    ''' as True and reads back as -1, so only 0 and -1 round-trip unchanged.
    ''' </summary>
    Public Property JobPrintSingle() As Short
        Get
            'used when retrieving value of a property, on the right side of an assignment.
            'Syntax: Debug.Print X.JobPrintSingle
            JobPrintSingle = mvarJobPrintSingle
        End Get
        Set(ByVal Value As Short)
            'used when assigning a value to the property, on the left side of an assignment.
            'Syntax: X.JobPrintSingle = 5
            mvarJobPrintSingle = Value
        End Set
    End Property
    ''' <summary>
    ''' Stores the Short unchanged, so any value from -32768 to 32767 reads back exactly as set,
    ''' unlike JobPrintSingle.
    ''' </summary>
    Public Property JobPrintNests() As Short
        Get
            'used when retrieving value of a property, on the right side of an assignment.
            'Syntax: Debug.Print X.JobPrintNests
            JobPrintNests = mvarJobPrintNests
        End Get
        Set(ByVal Value As Short)
            'used when assigning a value to the property, on the left side of an assignment.
            'Syntax: X.JobPrintNests = 5
            mvarJobPrintNests = Value
        End Set
    End Property
    Public Property JobKNOWFile() As String
        Get
            'used when retrieving value of a property, on the right side of an assignment.
            'Syntax: Debug.Print X.JobKNOWFile
            JobKNOWFile = mvarJobKNOWFile
        End Get
        Set(ByVal Value As String)
            'used when assigning a value to the property, on the left side of an assignment.
            'Syntax: X.JobKNOWFile = 5
            mvarJobKNOWFile = Value
        End Set
    End Property
    Public Property JobDOITFile() As String
        Get
            'used when retrieving value of a property, on the right side of an assignment.
            'Syntax: Debug.Print X.JobDOITFile
            JobDOITFile = mvarJobDOITFile
        End Get
        Set(ByVal Value As String)
            'used when assigning a value to the property, on the left side of an assignment.
            'Syntax: X.JobDOITFile = 5
            mvarJobDOITFile = Value
        End Set
    End Property
    ''' <summary>
    ''' The Inherit and UseSec properties are strings, not Booleans, and are stored without parsing,
    ''' so whatever text the caller passes, including Nothing, is what later readers see.
    ''' </summary>
    Public Property InheritPrimPost() As String
        Get
            InheritPrimPost = mInheritPrimPost
        End Get
        Set(ByVal Value As String)
            mInheritPrimPost = Value
        End Set
    End Property
    Public Property InheritPrimKnow() As String
        Get
            InheritPrimKnow = mInheritPrimKnow
        End Get
        Set(ByVal Value As String)
            mInheritPrimKnow = Value
        End Set
    End Property
    Public Property InheritPrimDOIT() As String
        Get
            InheritPrimDOIT = mInheritPrimDOIT
        End Get
        Set(ByVal Value As String)
            mInheritPrimDOIT = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given; no path or character checks are made here.
    ''' </summary>
    Public Property CNCFileNameComponent() As String
        Get
            CNCFileNameComponent = mCNCFileNameComponent
        End Get
        Set(ByVal Value As String)
            mCNCFileNameComponent = Value
        End Set
    End Property
    Public Property InheritLabelData() As String
        Get
            InheritLabelData = mInheritLabelData
        End Get
        Set(ByVal Value As String)
            mInheritLabelData = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as text with no numeric conversion or range check.
    ''' </summary>
    Public Property StartPointLong() As String
        Get
            StartPointLong = mStartPointLong
        End Get
        Set(ByVal Value As String)
            mStartPointLong = Value
        End Set
    End Property
    Public Property InheritJobKnw() As String
        Get
            InheritJobKnw = mInheritJobKnw
        End Get
        Set(ByVal Value As String)
            mInheritJobKnw = Value
        End Set
    End Property
    Public Property UseSecDOIT() As String
        Get
            UseSecDOIT = mUseSecDOIT
        End Get
        Set(ByVal Value As String)
            mUseSecDOIT = Value
        End Set
    End Property
    Public Property UseSecPost() As String
        Get
            UseSecPost = mUseSecPost
        End Get
        Set(ByVal Value As String)
            mUseSecPost = Value
        End Set
    End Property
    Public Property UseSecKnow() As String
        Get
            UseSecKnow = mUseSecKnow
        End Get
        Set(ByVal Value As String)
            mUseSecKnow = Value
        End Set
    End Property
    ''' <summary>
    ''' OrginX, OrginY and OrginZ are strings, so any number formatting or decimal separator is kept
    ''' exactly as supplied.
    ''' </summary>
    Public Property OrginZ() As String
        Get
            OrginZ = mOrginZ
        End Get
        Set(ByVal Value As String)
            mOrginZ = Value
        End Set
    End Property
    Public Property OrginY() As String
        Get
            OrginY = mOrginY
        End Get
        Set(ByVal Value As String)
            mOrginY = Value
        End Set
    End Property
    Public Property OrginX() As String
        Get
            OrginX = mOrginX
        End Get
        Set(ByVal Value As String)
            mOrginX = Value
        End Set
    End Property
    Public Property PartNum() As String
        Get
            PartNum = mPartNum
        End Get
        Set(ByVal Value As String)
            mPartNum = Value
        End Set
    End Property
    Public Property PassedPartName() As String
        Get
            PassedPartName = mPassedPartName
        End Get
        Set(ByVal Value As String)
            mPassedPartName = Value
        End Set
    End Property
    ''' <summary>
    ''' Kept as text; no range or unit is enforced, so a value such as 450 or -90 is stored as
    ''' given.
    ''' </summary>
    Public Property RotateAngle() As String
        Get
            RotateAngle = mRotateAngle
        End Get
        Set(ByVal Value As String)
            mRotateAngle = Value
        End Set
    End Property
    Public Property RotatePart() As String
        Get
            RotatePart = mRotatePart
        End Get
        Set(ByVal Value As String)
            mRotatePart = Value
        End Set
    End Property
    Public Property PostSec() As String
        Get
            PostSec = mPostSec
        End Get
        Set(ByVal Value As String)
            mPostSec = Value
        End Set
    End Property
    Public Property PostPrim() As String
        Get
            PostPrim = mPostPrim
        End Get
        Set(ByVal Value As String)
            mPostPrim = Value
        End Set
    End Property
    Public Property KnowDrawSec() As String
        Get
            KnowDrawSec = mKnowDrawSec
        End Get
        Set(ByVal Value As String)
            mKnowDrawSec = Value
        End Set
    End Property
    Public Property KnowDrawPrim() As String
        Get
            KnowDrawPrim = mKnowDrawPrim
        End Get
        Set(ByVal Value As String)
            mKnowDrawPrim = Value
        End Set
    End Property
    Public Property DOITFileSecondary() As String
        Get
            DOITFileSecondary = mDOITFileSecondary
        End Get
        Set(ByVal Value As String)
            mDOITFileSecondary = Value
        End Set
    End Property
    Public Property DOITFilePrimary() As String
        Get
            DOITFilePrimary = mDOITFilePrimary
        End Get
        Set(ByVal Value As String)
            mDOITFilePrimary = Value
        End Set
    End Property
    ''' <summary>
    ''' Not checked for GUID format; any string is accepted and returned unchanged.
    ''' </summary>
    Public Property AssemblyGUID() As String
        Get
            AssemblyGUID = mAssemblyGUID
        End Get
        Set(ByVal Value As String)
            mAssemblyGUID = Value
        End Set
    End Property
    Public Property IsAssembly() As String
        Get
            IsAssembly = mIsAssembly
        End Get
        Set(ByVal Value As String)
            mIsAssembly = Value
        End Set
    End Property
    Public Property PartType() As String
        Get
            PartType = mPartType
        End Get
        Set(ByVal Value As String)
            mPartType = Value
        End Set
    End Property
    ''' <summary>
    ''' Text, not a counter; nothing in this class checks it against any other collection.
    ''' </summary>
    Public Property NumberOfVars() As String
        Get
            NumberOfVars = mNumberOfVars
        End Get
        Set(ByVal Value As String)
            mNumberOfVars = Value
        End Set
    End Property
    ''' <summary>
    ''' The Expansion and LabelInfo properties have no logic of their own; their numbering has no
    ''' effect inside this class.
    ''' </summary>
    Public Property Expansion10() As String
        Get
            Expansion10 = mExpansion10
        End Get
        Set(ByVal Value As String)
            mExpansion10 = Value
        End Set
    End Property
    Public Property Expansion9() As String
        Get
            Expansion9 = mExpansion9
        End Get
        Set(ByVal Value As String)
            mExpansion9 = Value
        End Set
    End Property
    Public Property Expansion8() As String
        Get
            Expansion8 = mExpansion8
        End Get
        Set(ByVal Value As String)
            mExpansion8 = Value
        End Set
    End Property
    Public Property Expansion7() As String
        Get
            Expansion7 = mExpansion7
        End Get
        Set(ByVal Value As String)
            mExpansion7 = Value
        End Set
    End Property
    Public Property LabelInfo8() As String
        Get
            LabelInfo8 = mLabelInfo8
        End Get
        Set(ByVal Value As String)
            mLabelInfo8 = Value
        End Set
    End Property
    Public Property LabelInfo7() As String
        Get
            LabelInfo7 = mLabelInfo7
        End Get
        Set(ByVal Value As String)
            mLabelInfo7 = Value
        End Set
    End Property
    Public Property LabelInfo6() As String
        Get
            LabelInfo6 = mLabelInfo6
        End Get
        Set(ByVal Value As String)
            mLabelInfo6 = Value
        End Set
    End Property
    Public Property LabelInfo5() As String
        Get
            LabelInfo5 = mLabelInfo5
        End Get
        Set(ByVal Value As String)
            mLabelInfo5 = Value
        End Set
    End Property
    Public Property ManualOrgin() As String
        Get
            ManualOrgin = mManualOrgin
        End Get
        Set(ByVal Value As String)
            mManualOrgin = Value
        End Set
    End Property
    Public Property CabvisOrCbware() As String
        Get
            CabvisOrCbware = mCabvisOrCbware
        End Get
        Set(ByVal Value As String)
            mCabvisOrCbware = Value
        End Set
    End Property
    Public Property LabelInfo4() As String
        Get
            LabelInfo4 = mLabelInfo4
        End Get
        Set(ByVal Value As String)
            mLabelInfo4 = Value
        End Set
    End Property
    Public Property LabelInfo3() As String
        Get
            LabelInfo3 = mLabelInfo3
        End Get
        Set(ByVal Value As String)
            mLabelInfo3 = Value
        End Set
    End Property
    Public Property LabelInfo2() As String
        Get
            LabelInfo2 = mLabelInfo2
        End Get
        Set(ByVal Value As String)
            mLabelInfo2 = Value
        End Set
    End Property
    Public Property LabelInfo1() As String
        Get
            LabelInfo1 = mLabelInfo1
        End Get
        Set(ByVal Value As String)
            mLabelInfo1 = Value
        End Set
    End Property
    Public Property Backside() As String
        Get
            Backside = mBackside
        End Get
        Set(ByVal Value As String)
            mBackside = Value
        End Set
    End Property
    Public Property IgnorePanel() As String
        Get
            IgnorePanel = mIgnorePanel
        End Get
        Set(ByVal Value As String)
            mIgnorePanel = Value
        End Set
    End Property
    Public Property Description() As String
        Get
            Description = mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property
    Public Property Qty() As String
        Get
            Qty = mQty
        End Get
        Set(ByVal Value As String)
            ' Everything from the first dot onward is cut off, with no rounding, so "12.9" becomes
            ' "12", "1.2.3" becomes "1" and ".5" becomes an empty string, while a value with no
            ' dot is kept whole. Value must not be Nothing, because Contains is called on it and
            ' would throw NullReferenceException. For the same reason AddItem fails when the
            ' source item's Qty was never set.
            If Value.Contains(".") Then
                Value = Value.Substring(0, Value.IndexOf("."))
            End If
            ' Because AddItem copies Qty through this setter again, an already truncated value
            ' passes through unchanged.
            mQty = Value
        End Set
    End Property
    ''' <summary>
    ''' XDim, YDim and ZDim are stored as text with no numeric check; unlike Qty, their decimals are
    ''' kept.
    ''' </summary>
    Public Property ZDim() As String
        Get
            ZDim = mZDim
        End Get
        Set(ByVal Value As String)
            mZDim = Value
        End Set
    End Property
    Public Property YDim() As String
        Get
            YDim = mYDim
        End Get
        Set(ByVal Value As String)
            mYDim = Value
        End Set
    End Property
    Public Property XDim() As String
        Get
            XDim = mXDim
        End Get
        Set(ByVal Value As String)
            mXDim = Value
        End Set
    End Property
    Public Property PartMaterial() As String
        Get
            PartMaterial = mPartMaterial
        End Get
        Set(ByVal Value As String)
            mPartMaterial = Value
        End Set
    End Property
    Public Property PartName() As String
        Get
            PartName = mPartName
        End Get
        Set(ByVal Value As String)
            mPartName = Value
        End Set
    End Property
    ''' <summary>
    ''' Converts the String value to Integer on set and back to String on get, which needs Option
    ''' Strict Off. "7" reads back as "7", "2.7" is rounded to 3 rather than cut as in Qty, and text
    ''' that is not a number throws InvalidCastException. A fresh item returns "0", so AddItem can
    ''' copy an unset FillerQty without error.
    ''' </summary>
    Public Property FillerQty() As String
        Get
            Return mFillerQty
        End Get
        Set(ByVal Value As String)
            mFillerQty = Value
        End Set
    End Property
    ''' <summary>
    ''' Free text with no conversion; nothing in the code ties it to RotatePart or RotateAngle.
    ''' </summary>
    Public Property PartNestRotation() As String
        Get
            Return mPartNestRotation
        End Get
        Set(ByVal value As String)
            mPartNestRotation = value
        End Set
    End Property
    ''' <summary>
    ''' Mirror and MirrorType are set independently, and nothing here keeps them consistent.
    ''' </summary>
    Public Property Mirror() As Boolean
        Get
            Return mMirror
        End Get
        Set(ByVal value As Boolean)
            mMirror = value
        End Set
    End Property
    Public Property MirrorType() As String
        Get
            Return mMirrorType
        End Get
        Set(ByVal value As String)
            mMirrorType = value
        End Set
    End Property
    ''' <summary>
    ''' These are public fields, not properties, and they start as Nothing. In ImportedDataItems
    ''' only the Add overload that takes cluster arguments assigns them. AddItem does not list them,
    ''' so the copy it stores keeps them as Nothing.
    ''' </summary>
    Public ClusterName, ClusterLocationPoint, ClusterNormalVector, ClusterRotation As String
End Class
