Option Strict Off
Option Explicit On

Public Class clsWMFFileLists
	
	'local variable to hold collection
	Public mCol As Collection
	
	''' <summary>
	''' With an empty sKey the member is added without a key. A key already in mCol makes
	''' Collection.Add throw.
	''' </summary>
	Public Function Add(ByVal OriginalName As String, ByVal NestName As String, ByVal WMFFolderName As String, Optional ByVal sKey As String = "") As clsWMFFileList
		'create a new object
        Dim objNewMember As clsWMFFileList
		objNewMember = New clsWMFFileList
		
		'set the properties passed into the method
		objNewMember.OriginalName = OriginalName
        objNewMember.NestName = NestName
        objNewMember.WMFFolderName = WMFFolderName
		If Len(sKey) = 0 Then
			mCol.Add(objNewMember)
		Else
			mCol.Add(objNewMember, sKey)
		End If
		
		'return the object created
		Add = objNewMember
		' Clears only the local; the caller still gets the object.
		objNewMember = Nothing
	End Function
	
	''' <summary>
	''' Takes a 1-based index or a key; assigning does nothing.
	''' </summary>
	Default Public Property Item(ByVal vntIndexKey As Object) As clsWMFFileList
		Get
            Item = mCol.Item(vntIndexKey)
		End Get
		Set(ByVal Value As clsWMFFileList)
			' do nothing
		End Set
	End Property
	
	
	''' <summary>
	''' The setter ignores the value.
	''' </summary>
	Public Property Count() As Long
		Get
			Count = mCol.Count()
		End Get
		Set(ByVal Value As Long)
			' do nothing
		End Set
	End Property
	
	
	Public Sub Remove(ByVal vntIndexKey As Object)
		'used when removing an element from the collection
		'vntIndexKey contains either the Index or Key to the collection,
		'this is why it is declared as a Variant
		'Syntax: x.Remove(xyz)
		
		
		mCol.Remove(vntIndexKey)
	End Sub
	
	
	
	
	Public Sub New()
		'creates the collection when this class is created
		mCol = New Collection
	End Sub

	
End Class
