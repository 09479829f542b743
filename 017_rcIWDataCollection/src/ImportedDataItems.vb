' Keeps an ordered set of ImportedDataItem objects in a Visual Basic Collection, optionally keyed
' by string, and exposes them by index, by key or through For Each. The constructor creates the
' inner Collection, so every other member depends on New having run. Items enter through AddItem,
' which clones an existing item, or through two Add overloads that build one from separate values.
' Each of these appends the new object and returns the same reference that was stored. Item,
' Count, Remove and GetEnumerator pass straight through to the Collection, so its 1-based indexes
' and case-insensitive keys apply here.
Imports System.Runtime.InteropServices
''' <summary>
''' Implementing IEnumerable lets callers walk the items with For Each, and the ProgId attribute
''' names the class for COM clients.
''' </summary>
<ProgId("ImportedDataItems_NET.ImportedDataItems")> Public Class ImportedDataItems
    '-- Storage for this collection.
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Holds references, not copies: an object returned by Add, AddItem or Item is the stored one,
    ''' so changing its properties changes the collection's entry.
    ''' </summary>
    Private mCol As Collection
    ''' <summary>
    ''' Builds a new ImportedDataItem and copies each listed property of psDataItem into it, so the
    ''' stored item is independent and later edits to psDataItem do not reach it. The four Cluster
    ''' fields are not copied and stay Nothing. psDataItem must not be Nothing, and its Qty must be
    ''' set, because the Qty setter runs on the copied value. psDataItem is only read, so passing it
    ''' ByRef leaves the caller's variable unchanged.
    ''' </summary>
    Public Function AddItem(ByRef psDataItem As ImportedDataItem, Optional ByRef sKey As String = "") As ImportedDataItem
        'create a new object
        Dim objNewMember As ImportedDataItem
        objNewMember = New ImportedDataItem

        'set the properties passed into the method
        objNewMember.PartName = psDataItem.PartName
        objNewMember.PartMaterial = psDataItem.PartMaterial
        objNewMember.XDim = psDataItem.XDim
        objNewMember.YDim = psDataItem.YDim
        objNewMember.ZDim = psDataItem.ZDim
        objNewMember.Qty = psDataItem.Qty
        objNewMember.Description = psDataItem.Description
        objNewMember.IgnorePanel = psDataItem.IgnorePanel
        objNewMember.Backside = psDataItem.Backside
        objNewMember.LabelInfo1 = psDataItem.LabelInfo1
        objNewMember.LabelInfo2 = psDataItem.LabelInfo2
        objNewMember.LabelInfo3 = psDataItem.LabelInfo3
        objNewMember.LabelInfo4 = psDataItem.LabelInfo4
        objNewMember.CabvisOrCbware = psDataItem.CabvisOrCbware
        objNewMember.ManualOrgin = psDataItem.ManualOrgin
        objNewMember.LabelInfo5 = psDataItem.LabelInfo5
        objNewMember.LabelInfo6 = psDataItem.LabelInfo6
        objNewMember.LabelInfo7 = psDataItem.LabelInfo7
        objNewMember.LabelInfo8 = psDataItem.LabelInfo8
        objNewMember.Expansion7 = psDataItem.Expansion7
        objNewMember.Expansion8 = psDataItem.Expansion8
        objNewMember.Expansion9 = psDataItem.Expansion9
        objNewMember.Expansion10 = psDataItem.Expansion10
        objNewMember.NumberOfVars = psDataItem.NumberOfVars
        objNewMember.PartType = psDataItem.PartType
        objNewMember.IsAssembly = psDataItem.IsAssembly
        objNewMember.AssemblyGUID = psDataItem.AssemblyGUID
        objNewMember.DOITFilePrimary = psDataItem.DOITFilePrimary
        objNewMember.DOITFileSecondary = psDataItem.DOITFileSecondary
        objNewMember.KnowDrawPrim = psDataItem.KnowDrawPrim
        objNewMember.KnowDrawSec = psDataItem.KnowDrawSec
        objNewMember.PostPrim = psDataItem.PostPrim
        objNewMember.PostSec = psDataItem.PostSec
        objNewMember.RotatePart = psDataItem.RotatePart
        objNewMember.RotateAngle = psDataItem.RotateAngle
        objNewMember.PassedPartName = psDataItem.PassedPartName
        objNewMember.PartNum = psDataItem.PartNum
        objNewMember.OrginX = psDataItem.OrginX
        objNewMember.OrginY = psDataItem.OrginY
        objNewMember.OrginZ = psDataItem.OrginZ
        objNewMember.UseSecKnow = psDataItem.UseSecKnow
        objNewMember.UseSecPost = psDataItem.UseSecPost
        objNewMember.UseSecDOIT = psDataItem.UseSecDOIT
        objNewMember.InheritJobKnw = psDataItem.InheritJobKnw
        objNewMember.StartPointLong = psDataItem.StartPointLong
        objNewMember.InheritLabelData = psDataItem.InheritLabelData
        objNewMember.CNCFileNameComponent = psDataItem.CNCFileNameComponent
        objNewMember.InheritPrimDOIT = psDataItem.InheritPrimDOIT
        objNewMember.InheritPrimKnow = psDataItem.InheritPrimKnow
        objNewMember.InheritPrimPost = psDataItem.InheritPrimPost
        objNewMember.JobDOITFile = psDataItem.JobDOITFile
        objNewMember.JobKNOWFile = psDataItem.JobKNOWFile
        objNewMember.JobPrintNests = psDataItem.JobPrintNests
        ' Copies through the Short getter, so the source flag reads as -1 or 0 and is stored back
        ' as True or False with its meaning unchanged.
        objNewMember.JobPrintSingle = psDataItem.JobPrintSingle
        objNewMember.JobPostProcessor = psDataItem.JobPostProcessor
        objNewMember.JobName = psDataItem.JobName
        objNewMember.ShapeDone = psDataItem.ShapeDone
        ' Goes through String on both sides, so the Integer survives the copy as its text form and
        ' back.
        objNewMember.FillerQty = psDataItem.FillerQty
        objNewMember.PartNestRotation = psDataItem.PartNestRotation
        objNewMember.Mirror = psDataItem.Mirror
        objNewMember.MirrorType = psDataItem.MirrorType

        ' Len of an empty string or of Nothing is 0, so either leaves the item unkeyed and
        ' reachable only by index or enumeration. A non-empty key already in use makes
        ' Collection.Add throw ArgumentException, and nothing is stored, although the new object
        ' has already been built.
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        'return the object created
        AddItem = objNewMember
        ' Clears only the local reference; the collection and the return value still hold the
        ' object.
        objNewMember = Nothing
    End Function
    ''' <summary>
    ''' Builds an item from individual values instead of from an existing instance. The arguments
    ''' are only read, so ByRef leaves the caller's variables unchanged. Qty is truncated and
    ''' FillerQty converted by the item's own setters, just as in AddItem, and the Cluster fields
    ''' stay Nothing.
    ''' </summary>
    Public Function Add(ByRef PartName As String, ByRef PartMaterial As String, ByRef XDim As String, ByRef YDim As String, ByRef ZDim As String, ByRef Qty As String, ByRef Description As String, ByRef IgnorePanel As String, ByRef Backside As String, ByRef LabelInfo1 As String, ByRef LabelInfo2 As String, ByRef LabelInfo3 As String, ByRef LabelInfo4 As String, ByRef CabvisOrCbware As String, ByRef ManualOrgin As String, ByRef LabelInfo5 As String, ByRef LabelInfo6 As String, ByRef LabelInfo7 As String, ByRef LabelInfo8 As String, ByRef Expansion7 As String, ByRef Expansion8 As String, ByRef Expansion9 As String, ByRef Expansion10 As String, ByRef NumberOfVars As String, ByRef PartType As String, ByRef IsAssembly As String, ByRef AssemblyGUID As String, ByRef DOITFilePrimary As String, ByRef DOITFileSecondary As String, ByRef KnowDrawPrim As String, ByRef KnowDrawSec As String, ByRef PostPrim As String, ByRef PostSec As String, ByRef RotatePart As String, ByRef RotateAngle As String, ByRef PassedPartName As String, ByRef PartNum As String, ByRef OrginX As String, ByRef OrginY As String, ByRef OrginZ As String, ByRef UseSecKnow As String, ByRef UseSecPost As String, ByRef UseSecDOIT As String, ByRef InheritJobKnw As String, ByRef StartPointLong As String, ByRef InheritLabelData As String, ByRef CNCFileNameComponent As String, ByRef InheritPrimDOIT As String, ByRef InheritPrimKnow As String, ByRef InheritPrimPost As String, ByRef JobDOITFile As String, ByRef JobKNOWFile As String, ByRef JobPrintNests As Short, ByRef JobPrintSingle As Short, ByRef JobPostProcessor As String, ByRef JobName As String, ByRef ShapeDone As Boolean, ByRef FillerQty As Integer, ByRef PartNestRotation As String, ByRef Mirror As Boolean, ByRef MirrorType As String, Optional ByRef sKey As String = "") As ImportedDataItem
        'create a new object
        Dim objNewMember As ImportedDataItem
        objNewMember = New ImportedDataItem

        'set the properties passed into the method
        objNewMember.PartName = PartName
        objNewMember.PartMaterial = PartMaterial
        objNewMember.XDim = XDim
        objNewMember.YDim = YDim
        objNewMember.ZDim = ZDim
        objNewMember.Qty = Qty
        objNewMember.Description = Description
        objNewMember.IgnorePanel = IgnorePanel
        objNewMember.Backside = Backside
        objNewMember.LabelInfo1 = LabelInfo1
        objNewMember.LabelInfo2 = LabelInfo2
        objNewMember.LabelInfo3 = LabelInfo3
        objNewMember.LabelInfo4 = LabelInfo4
        objNewMember.CabvisOrCbware = CabvisOrCbware
        objNewMember.ManualOrgin = ManualOrgin
        objNewMember.LabelInfo5 = LabelInfo5
        objNewMember.LabelInfo6 = LabelInfo6
        objNewMember.LabelInfo7 = LabelInfo7
        objNewMember.LabelInfo8 = LabelInfo8
        objNewMember.Expansion7 = Expansion7
        objNewMember.Expansion8 = Expansion8
        objNewMember.Expansion9 = Expansion9
        objNewMember.Expansion10 = Expansion10
        objNewMember.NumberOfVars = NumberOfVars
        objNewMember.PartType = PartType
        objNewMember.IsAssembly = IsAssembly
        objNewMember.AssemblyGUID = AssemblyGUID
        objNewMember.DOITFilePrimary = DOITFilePrimary
        objNewMember.DOITFileSecondary = DOITFileSecondary
        objNewMember.KnowDrawPrim = KnowDrawPrim
        objNewMember.KnowDrawSec = KnowDrawSec
        objNewMember.PostPrim = PostPrim
        objNewMember.PostSec = PostSec
        objNewMember.RotatePart = RotatePart
        objNewMember.RotateAngle = RotateAngle
        objNewMember.PassedPartName = PassedPartName
        objNewMember.PartNum = PartNum
        objNewMember.OrginX = OrginX
        objNewMember.OrginY = OrginY
        objNewMember.OrginZ = OrginZ
        objNewMember.UseSecKnow = UseSecKnow
        objNewMember.UseSecPost = UseSecPost
        objNewMember.UseSecDOIT = UseSecDOIT
        objNewMember.InheritJobKnw = InheritJobKnw
        objNewMember.StartPointLong = StartPointLong
        objNewMember.InheritLabelData = InheritLabelData
        objNewMember.CNCFileNameComponent = CNCFileNameComponent
        objNewMember.InheritPrimDOIT = InheritPrimDOIT
        objNewMember.InheritPrimKnow = InheritPrimKnow
        objNewMember.InheritPrimPost = InheritPrimPost
        objNewMember.JobDOITFile = JobDOITFile
        objNewMember.JobKNOWFile = JobKNOWFile
        objNewMember.JobPrintNests = JobPrintNests
        objNewMember.JobPrintSingle = JobPrintSingle
        objNewMember.JobPostProcessor = JobPostProcessor
        objNewMember.JobName = JobName
        objNewMember.ShapeDone = ShapeDone
        objNewMember.FillerQty = FillerQty
        objNewMember.PartNestRotation = PartNestRotation
        objNewMember.Mirror = Mirror
        objNewMember.MirrorType = MirrorType

        ' Same key rule as AddItem: an empty or Nothing sKey means no key, and a duplicate key
        ' throws before the item is stored.
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        'return the object created
        Add = objNewMember
        objNewMember = Nothing
    End Function
    Public Function Add(ByRef PartName As String, ByRef PartMaterial As String, ByRef XDim As String, ByRef YDim As String, ByRef ZDim As String, ByRef Qty As String, ByRef Description As String, ByRef IgnorePanel As String, ByRef Backside As String, ByRef LabelInfo1 As String, ByRef LabelInfo2 As String, ByRef LabelInfo3 As String, ByRef LabelInfo4 As String, ByRef CabvisOrCbware As String, ByRef ManualOrgin As String, ByRef LabelInfo5 As String, ByRef LabelInfo6 As String, ByRef LabelInfo7 As String, ByRef LabelInfo8 As String, ByRef Expansion7 As String, ByRef Expansion8 As String, ByRef Expansion9 As String, ByRef Expansion10 As String, ByRef NumberOfVars As String, ByRef PartType As String, ByRef IsAssembly As String, ByRef AssemblyGUID As String, ByRef DOITFilePrimary As String, ByRef DOITFileSecondary As String, ByRef KnowDrawPrim As String, ByRef KnowDrawSec As String, ByRef PostPrim As String, ByRef PostSec As String, ByRef RotatePart As String, ByRef RotateAngle As String, ByRef PassedPartName As String, ByRef PartNum As String, ByRef OrginX As String, ByRef OrginY As String, ByRef OrginZ As String, ByRef UseSecKnow As String, ByRef UseSecPost As String, ByRef UseSecDOIT As String, ByRef InheritJobKnw As String, ByRef StartPointLong As String, ByRef InheritLabelData As String, ByRef CNCFileNameComponent As String, ByRef InheritPrimDOIT As String, ByRef InheritPrimKnow As String, ByRef InheritPrimPost As String, ByRef JobDOITFile As String, ByRef JobKNOWFile As String, ByRef JobPrintNests As Short, ByRef JobPrintSingle As Short, ByRef JobPostProcessor As String, ByRef JobName As String, ByRef ShapeDone As Boolean, ByRef FillerQty As Integer, ByRef PartNestRotation As String, ByRef Mirror As Boolean, ByRef MirrorType As String, ByRef ClusterName As String, ByRef ClusterLocationPoint As String, ByRef ClusterNormalVector As String, ByRef ClusterRotation As String, Optional ByRef sKey As String = "") As ImportedDataItem
        ' Inside this function, Add followed by arguments calls the shorter overload, which
        ' creates and stores the item, while a bare Add names the return variable. If that call
        ' throws, for example on a duplicate key, the cluster fields are never set.
        Add = Add(PartName, PartMaterial, XDim, YDim, ZDim, Qty, Description, IgnorePanel, Backside, LabelInfo1, LabelInfo2, LabelInfo3, LabelInfo4, CabvisOrCbware, ManualOrgin, LabelInfo5, LabelInfo6, LabelInfo7, LabelInfo8, Expansion7, Expansion8, Expansion9, Expansion10, NumberOfVars, PartType, IsAssembly, AssemblyGUID, DOITFilePrimary, DOITFileSecondary, KnowDrawPrim, KnowDrawSec, PostPrim, PostSec, RotatePart, RotateAngle, PassedPartName, PartNum, OrginX, OrginY, OrginZ, UseSecKnow, UseSecPost, UseSecDOIT, InheritJobKnw, StartPointLong, InheritLabelData, CNCFileNameComponent, InheritPrimDOIT, InheritPrimKnow, InheritPrimPost, JobDOITFile, JobKNOWFile, JobPrintNests, JobPrintSingle, JobPostProcessor, JobName, ShapeDone, FillerQty, PartNestRotation, Mirror, MirrorType, sKey)
        ' Sets the four cluster fields on the object the shorter overload returned, which is the
        ' very instance already in the collection, so the stored item gains them too.
        Add.ClusterName = ClusterName : Add.ClusterLocationPoint = ClusterLocationPoint : Add.ClusterNormalVector = ClusterNormalVector : Add.ClusterRotation = ClusterRotation
    End Function
    ''' <summary>
    ''' As the default property, it makes items(3) and items("key") both work. A position is 1-based
    ''' and a key match ignores letter case. An index out of range or an unknown key throws instead
    ''' of returning Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As ImportedDataItem
        Get
            'used when referencing an element in the collection
            'vntIndexKey contains either the Index or Key to the collection,
            'this is why it is declared as a Variant
            'Syntax: Set foo = x.Item(xyz)  or  Set foo = x.Item(5)
            Item = mCol.Item(vntIndexKey)
        End Get
    End Property
    
    ''' <summary>
    ''' Number of stored items; it is 0 after New, and it equals the last valid index.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            'used when retrieving the number of elements in the
            'collection. Syntax: Debug.Print x.Count
            Count = mCol.Count()
        End Get

    End Property
    ''' <summary>
    ''' Hands out the Collection's own enumerator, so For Each visits the items in the order they
    ''' were added.
    ''' </summary>
    Public Overloads Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.GetEnumerator
    End Function
    ''' <summary>
    ''' Takes a 1-based index or a key, as Item does. After a removal by index every later item's
    ''' index drops by one, so removing while counting upward skips the item that moved into the
    ''' freed slot.
    ''' </summary>
    Public Sub Remove(ByRef vntIndexKey As Object)
        'used when removing an element from the collection
        'vntIndexKey contains either the Index or Key, which is why
        'it is declared as a Variant
        'Syntax: x.Remove(xyz)
        mCol.Remove(vntIndexKey)
    End Sub
    ''' <summary>
    ''' Must run before any other member: without it mCol is Nothing, and every Add, Item, Count,
    ''' Remove or enumeration call throws NullReferenceException.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        'creates the collection when this class is created
        mCol = New Collection
    End Sub
    ''' <summary>
    ''' Calls Class_Initialize_Renamed so each new instance starts empty with its own Collection.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()
        'destroys collection when this class is terminated
        mCol = Nothing
    End Sub
End Class
