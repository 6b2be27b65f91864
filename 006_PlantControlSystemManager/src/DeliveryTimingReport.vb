Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' The report class of Reports\DeliveryTimingReport.rpt, which the program also carries as an embedded resource.
''' </summary>
Public Class DeliveryTimingReport
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "DeliveryTimingReport.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "PlantControlSystemManager.DeliveryTimingReport.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

End Class
