' Wraps the embedded Crystal Reports file rptCheckLimits.rpt as a typed report class and gives
' named access to its first five sections by position. CachedrptCheckLimits implements
' ICachedReport so a report source or viewer can build rptCheckLimits instances on demand and hold
' them in the Crystal cache. Both classes keep fixed settings: their property setters discard any
' value assigned.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.ComponentModel


Public Class rptCheckLimits
    Inherits ReportClass

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The short resource name is fixed to the .rpt file name, and assignments are ignored, so
    ''' callers cannot point this class at a different report.
    ''' </summary>
    Public Overloads Overrides Property ResourceName() As String
        Get
            Return "rptCheckLimits.rpt"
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
            ' This must match the embedded resource name: the root namespace of the program that
            ' compiles this file plus the file name, so the .rpt keeps the class's name.
            Return Me.GetType.FullName & ".rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Section1 to Section5 map to Sections(0) through Sections(4), so they depend on the section
    ''' order saved in the .rpt file. The attributes hide them from the property grid and keep them
    ''' out of designer serialization.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

End Class

<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedrptCheckLimits
    Inherits Component
    Implements ICachedReport

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Always reports that the report may be cached, whatever is assigned.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

   ''' <summary>
   ''' Returns False regardless of assignment, so shared database logon is not requested for cached
   ''' copies.
   ''' </summary>
   Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
     Get
          Return False
     End Get
     Set(ByVal value As Boolean)
     End Set
   End Property

   ''' <summary>
   ''' Uses the library's default cache timeout rather than a value of its own.
   ''' </summary>
   Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
       Get
           Return CachedReportConstants.DEFAULT_TIMEOUT
       End Get
       Set(ByVal value As TimeSpan)
       End Set
   End Property

    Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        ' Each call returns a new report object rather than a shared one.
        Dim rpt As rptCheckLimits = New rptCheckLimits
        ' Passing this component's Site lets the report use the same hosting services as the
        ' component that created it.
        rpt.Site = Me.Site
        Return rpt
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String
        ' Returning Nothing supplies no custom key for the request.
        key = Nothing

        Return key
    End Function

End Class
