' Supplies a Crystal Reports cache with new DeliveryTimingReport instances and fixed cache
' settings through ICachedReport, which calls CreateReport when it needs a report and reads these
' properties for caching, logon sharing and expiry.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

<ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedDeliveryTimingReport

Inherits System.ComponentModel.Component
Implements ICachedReport

#Region " Component Designer Generated Code "

    Public Sub New()
        MyBase.New()
    End Sub


#End Region

    ''' <summary>
    ''' The setter discards its value, so this reads True whatever callers assign.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property


    ''' <summary>
    ''' Always False; an assigned value is ignored.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property


    ''' <summary>
    ''' Fixed at the shared default; setting it has no effect.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As System.TimeSpan)

        End Set
    End Property

    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport

        Dim rpt As New DeliveryTimingReport

        ' Copies this component's Site onto the new report, so it sits in the same container.
        rpt.Site = Me.Site

        Return rpt
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        'By default, okay to use what the report viewer comes up with
        Return Nothing
    End Function

End Class
