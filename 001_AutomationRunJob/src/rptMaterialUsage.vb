Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Typed wrapper around the material usage layout (rptMaterialUsage.rpt) that
''' clsReportInformation fills with its "materialUsage" table, prints and saves as PDF.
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

    Public Overrides Property FullResourceName() As String
        Get
            Return Me.GetType.FullName & ".rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

End Class
