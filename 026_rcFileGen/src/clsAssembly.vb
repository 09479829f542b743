''' <summary>
''' Holds one assembly's GUID, name and eight label strings as plain read/write properties; the
''' collection class's Add fills every one of them from its arguments and a LabelData structure.
''' </summary>
<System.Runtime.InteropServices.ProgId("clsAssembly_NET.clsAssembly")> _
Public Class clsAssembly
	'local variable(s) to hold property value(s)
	Private mvarAssemblyGUID As String 'local copy
	Private mvarAssemblyName As String 'local copy
	''' <summary>
	''' The eight label fields map one-to-one to sLabel1 through sLabel8 of LabelData.
	''' </summary>
	Private mvarLabel1 As String
	Private mvarLabel2 As String
	Private mvarLabel3 As String
	Private mvarLabel4 As String
	Private mvarLabel5 As String
	Private mvarLabel6 As String
	Private mvarLabel7 As String
	Private mvarLabel8 As String
	
''' <summary>
''' Each getter and setter passes the string through unchanged, with no trimming or checks, so an
''' empty or Nothing value is kept as given.
''' </summary>
Public Property AssemblyName As String
		Get 
			AssemblyName = mvarAssemblyName
		End Get
		Set(ByVal value As String)
			mvarAssemblyName = value
		End Set
	End Property

''' <summary>
''' The GUID is stored as free text, and nothing here checks its format.
''' </summary>
Public Property AssemblyGUID As String
		Get 
			AssemblyGUID = mvarAssemblyGUID
		End Get
		Set(ByVal value As String)
			mvarAssemblyGUID = value
		End Set
	End Property

Public Property Label1 As String
		Get 
			Label1 = mvarLabel1
		End Get
		Set(ByVal value As String)
			mvarLabel1 = value
		End Set
	End Property

Public Property Label2 As String
		Get 
			Label2 = mvarLabel2
		End Get
		Set(ByVal value As String)
			mvarLabel2 = value
		End Set
	End Property

Public Property Label3 As String
		Get 
			Label3 = mvarLabel3
		End Get
		Set(ByVal value As String)
			mvarLabel3 = value
		End Set
	End Property

Public Property Label4 As String
		Get 
			Label4 = mvarLabel4
		End Get
		Set(ByVal value As String)
			mvarLabel4 = value
		End Set
	End Property

Public Property Label5 As String
		Get 
			Label5 = mvarLabel5
		End Get
		Set(ByVal value As String)
			mvarLabel5 = value
		End Set
	End Property

Public Property Label6 As String
		Get 
			Label6 = mvarLabel6
		End Get
		Set(ByVal value As String)
			mvarLabel6 = value
		End Set
	End Property

Public Property Label7 As String
		Get 
			Label7 = mvarLabel7
		End Get
		Set(ByVal value As String)
			mvarLabel7 = value
		End Set
	End Property

Public Property Label8 As String
		Get 
			Label8 = mvarLabel8
		End Get
		Set(ByVal value As String)
			mvarLabel8 = value
		End Set
	End Property

End Class
