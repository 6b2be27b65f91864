' Stand-in for the report engine's shared types (namespaces CrystalDecisions.Shared and
' CrystalDecisions.ReportSource) that 006's cached report classes name.
Namespace Global.CrystalDecisions.Shared

    ''' <summary>Export settings of a report; 006 names the type only (for its toolbox bitmap attribute).</summary>
    Public Class ExportOptions
    End Class

    ''' <summary>The request a report server hands a cached report when it asks for its cache key.</summary>
    Public Class RequestContext
    End Class

End Namespace

Namespace Global.CrystalDecisions.ReportSource

    Public NotInheritable Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromMinutes(2)

        Private Sub New()
        End Sub
    End Class

    ''' <summary>A report that a report server may cache: it makes its report document on request.</summary>
    Public Interface ICachedReport
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(request As CrystalDecisions.Shared.RequestContext) As String
    End Interface

End Namespace
