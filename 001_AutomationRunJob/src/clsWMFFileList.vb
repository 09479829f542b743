Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

''' <summary>
''' A holder for three names; it checks nothing.
''' </summary>
Public Class clsWMFFileList
	'local variable(s) to hold property value(s)
	Private mvarOriginalName As String '## Name assigned by Anest
	Private mvarNestName As String '## New name that will maybe get assigned
	Private mvarWMFFolderName As String '## Job Name
	
	Public Property WMFFolderName() As String
		Get
			'used when reading the value of the property, on the right side of an assignment.
			'Example: Debug.Print Class1.SomeProperty
			WMFFolderName = mvarWMFFolderName
		End Get
		Set(ByVal Value As String)
			'used when assigning a value to the property, on the left side of an assignment.
			'Syntax: X.SomeProperty = 5
			mvarWMFFolderName = Value
		End Set
	End Property
	
	Public Property NestName() As String
		Get
			'used when reading the value of the property, on the right side of an assignment.
			'Example: Debug.Print Class1.SomeProperty
			NestName = mvarNestName
		End Get
		Set(ByVal Value As String)
			'used when assigning a value to the property, on the left side of an assignment.
			'Syntax: X.SomeProperty = 5
			mvarNestName = Value
		End Set
	End Property
	
	
	''' <summary>
	''' Typed Object but stored as String. Under Option Strict Off a value set here is converted to
	''' String, and one that cannot be converted throws.
	''' </summary>
	Public Property OriginalName() As Object
		Get
			'used when reading the value of the property, on the right side of an assignment.
			'Example: Debug.Print Class1.SomeProperty
			OriginalName = mvarOriginalName
		End Get
		Set(ByVal Value As Object)
			'used when assigning a value to the property, on the left side of an assignment.
			'Syntax: X.SomeProperty = 5
			mvarOriginalName = Value
		End Set
	End Property
	
End Class
