Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Typed wrapper around the rptMaterialUsage.rpt layout that clsReportInformation prints and
''' exports (job, material, dimension, qty, priority, enclosedRect rows). Built like
''' rptCheckLimits; its setters are ignored, so the resource names are fixed.
''' </summary>
Public Class rptMaterialUsage
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "rptMaterialUsage.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "SelleNex.rptMaterialUsage.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

End Class
