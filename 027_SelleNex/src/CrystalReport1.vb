Option Strict Off
Option Explicit On

Imports System
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel
Imports System.Drawing


'ICachedReport 
'The Cached Report Wizard works by having you create your report as you normally would and then wraps the 
'finished report inside a class that implements the ICachedReportinterface. 

''' <summary>
''' Typed wrapper that loads CrystalReport1.rpt from the assembly's embedded resources.
''' </summary>
Public Class CrystalReport1
Inherits ReportClass 
	
	Public Sub New() 
		MyBase.New 
	End Sub

    Public Overrides Property ResourceName() As String
		Get
            Return "CrystalReport1.rpt"
		End Get
		Set(ByVal value As String)
			' Do nothing
		End Set
	End Property
	
	Public Overrides Property NewGenerator() As Boolean
		Get
			Return True
		End Get
		Set(ByVal value As Boolean)
			' Do nothing
		End Set
	End Property
	
	Public Overrides Property FullResourceName() As String
		Get
			' This must match the embedded resource name, including the SelleNex namespace,
			' or the report cannot be loaded. Assigned values are ignored.
			Return "SelleNex.CrystalReport1.rpt"
		End Get
		Set(ByVal value As String)
			' Do nothing
		End Set
	End Property

	''' <summary>
	''' Section1 to Section5 map to Sections(0) to Sections(4). A report with fewer sections fails
	''' on the missing ones.
	''' </summary>
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(0)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(1)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(2)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(3)
		End Get
	End Property
	
	<Browsable(False)> _
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(4)
		End Get
	End Property
	
    
End Class

''' <summary>
''' Cache wrapper that gives the report viewer new CrystalReport1 instances.
''' </summary>
<ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedCrystalReport1 
	Inherits Component 
	Implements ICachedReport
	
	Public Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' A new report is created on every call and given this component's Site.
        Dim report As CrystalReport1 = New CrystalReport1()
		report.Site = Site
		Return report
	End Function
	
	Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
		Dim key As String = Nothing
		
		'*
		'* The key returned from this function will be used to perform lookups
		'* into the report page cache... as such, this key must be unique for
		'* a given report instance.  Typically you should create your own
		'* key based on the RequestContext (parameter fields values, data selection
		'* formulas, sort orders, etc.)
		'*
		'* In a Web environment, your code should also examine the contents of
		'* context.CustomData collection.  The collection contains name/value pairs
		'* parameters in the query string of the request.  Use this method to inspect
		'* these extra parameters and effect the returned key.
		'*
		'* The default implementation returns null, which is useful if you don't
		'* want the report page to be cached.
		'*

		Return key
	End Function
	
	''' <summary>
	''' Always True; assigned values are ignored.
	''' </summary>
	Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
		Get
	    	Return True
		End Get
		Set(ByVal value As Boolean)
			' Do nothing
		End Set
	End Property
	
	''' <summary>
	''' Always False, so database logon info is not shared; assigned values are ignored.
	''' </summary>
	Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
		Get
	    	Return False
		End Get
		Set(ByVal value As Boolean)
			' Do nothing
            End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Uses the library's default cache timeout; assigned values are ignored.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal value As TimeSpan)
            ' Do nothing
        End Set
    End Property
End Class
