''' <summary>
''' Wraps a VB Collection of clsAssembly records, which can be reached by 1-based index or by the
''' optional string key given to Add.
''' </summary>
<System.Runtime.InteropServices.ProgId("clsAssemblies_NET.clsAssemblies")> _
Public Class clsAssemblies
	Implements System.Collections.IEnumerable
	'local variable to hold collection
	Private mCol As Collection
	
	Friend Function Add(ByRef AssemblyGUID As String, ByRef AssemblyName As String, ByVal stLabelData As bsGlobal.LabelData, Optional ByRef sKey As String = "") As clsAssembly
		'create a new object
		Dim objNewMember As clsAssembly
		objNewMember = New clsAssembly
		
		'set the properties passed into the method
		objNewMember.AssemblyGUID = AssemblyGUID
		objNewMember.AssemblyName = AssemblyName
		objNewMember.Label1 = stLabelData.sLabel1
		objNewMember.Label2 = stLabelData.sLabel2
		objNewMember.Label3 = stLabelData.sLabel3
		objNewMember.Label4 = stLabelData.sLabel4
		objNewMember.Label5 = stLabelData.sLabel5
		objNewMember.Label6 = stLabelData.sLabel6
		objNewMember.Label7 = stLabelData.sLabel7
		objNewMember.Label8 = stLabelData.sLabel8
		objNewMember.AssemblyName = AssemblyName
		' An empty key stores the record unkeyed, so it can be reached only by position or For
		' Each. A key already in the collection makes Add raise an error, and keys match without
		' regard to case.
		If Len(sKey) = 0 Then
			mCol.Add(objNewMember)
		Else
			mCol.Add(objNewMember, sKey)
		End If
		
		'return the object created
		Add = objNewMember
		objNewMember = Nothing
		
	End Function
	
	''' <summary>
	''' Index numbers start at 1, not 0. A missing key or an out-of-range index raises an error.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsAssembly
		Get 
			'used when referencing an element in the collection
			'vntIndexKey contains either the Index or Key to the collection,
			'this is why it is declared as a Variant
			'Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(5)
			Item = mCol.Item(vntIndexKey)
		End Get
	End Property
	
	
	Public ReadOnly Property Count As Integer
		Get 
			'used when retrieving the number of elements in the
			'collection. Syntax: Debug.Print x.Count
		
			Count = mCol.Count
		End Get
	End Property
	
	
	
	Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
		'this property allows you to enumerate
		'this collection with the For...Each syntax
		
		Return mCol.GetEnumerator()
		
	End Function
	
	''' <summary>
	''' Removing an item moves every later item down one position, so index numbers held from before
	''' the call no longer point at the same records.
	''' </summary>
	Public Sub Remove(ByRef vntIndexKey As Object)
		'used when removing an element from the collection
		'vntIndexKey contains either the Index or Key, which is why
		'it is declared as a Variant
		'Syntax: x.Remove(xyz)
		
		mCol.Remove(vntIndexKey)
	End Sub
	
	
	Public Sub New()
		'creates the collection when this class is created
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
	
	Protected Overrides Sub Finalize()
		'destroys collection when this class is terminated
		mCol = Nothing
		MyBase.Finalize()
	End Sub
	
	
	
	Private Sub Class_Initialize_Renamed()
		mCol = New Collection
	End Sub
	
	
	Private Sub Class_Terminate_Renamed()
		mCol = Nothing
	End Sub
End Class
