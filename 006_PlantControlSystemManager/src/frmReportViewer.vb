Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Shows a report file filled with the data the caller hands it: either a table given to the constructor,
''' or the tables the caller adds to DataSource before showing the form.
''' </summary>
Public Class frmReportViewer

    Private ReadOnly m_dtData As DataTable
    Private ReadOnly m_dsDataSource As New DataSet
    Private ReadOnly m_rptDocument As ReportDocument

    Public Sub New(ByVal strReportFile As String)
        InitializeComponent()
        ' A missing or unreadable report file is the report engine's error, raised to the caller here.
        m_rptDocument = New ReportDocument
        m_rptDocument.Load(strReportFile)
    End Sub

    Public Sub New(ByVal strReportFile As String, ByVal dtData As DataTable)
        Me.New(strReportFile)
        m_dtData = dtData
    End Sub

    ''' <summary>The tables of the report, when no table was given to the constructor.</summary>
    Public ReadOnly Property DataSource As DataSet
        Get
            Return m_dsDataSource
        End Get
    End Property

    Private Sub frmReportViewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If m_dtData IsNot Nothing Then
            m_rptDocument.SetDataSource(m_dtData)
        Else
            m_rptDocument.SetDataSource(m_dsDataSource)
        End If

        crvViewer.ReportSource = m_rptDocument
    End Sub

    Private Sub frmReportViewer_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        m_rptDocument.Close()
        m_rptDocument.Dispose()
        m_dsDataSource.Dispose()
    End Sub

End Class
