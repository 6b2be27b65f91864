Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' The report class of Reports\DeliveryReport.rpt, which the program also carries as an embedded resource.
''' </summary>
Public Class DeliveryReport
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "DeliveryReport.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "PlantControlSystemManager.DeliveryReport.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

End Class
