' Upgrades the schema of up to two SQL Server databases on a background thread while the form
' shows progress, then closes itself. On load it starts a BackgroundWorker whose DoWork handler,
' for each database, loads the target schema from an XML file beside the executing assembly, reads
' the current schema through the caller's connection and transaction, generates upgrade scripts
' and runs them in order inside that transaction. Each progress report carries a Status object,
' which the UI thread turns into label text and progress bar values. On success the change logs
' are copied into fields and a timer sets DialogResult to OK; on error a message is shown and
' DialogResult becomes Cancel. The form never commits or rolls back either transaction, and the
' connection properties must be set before the form loads.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection

Imports DatabaseUpgrade

Public Class frmDatabaseUpgrade

    ''' <summary>
    ''' Progress payload; the text-only constructor leaves both counts at zero, so the bar shows an
    ''' empty 0-of-0 range during phase messages.
    ''' </summary>
    Private Class Status
        Public Text As String
        Public CurrStatement As Integer
        Public TotalStatements As Integer

        Public Sub New(ByVal strText As String)
            Me.Text = strText
        End Sub

        Public Sub New(ByVal strText As String, ByVal intCount As Integer, ByVal intTotal As Integer)
            Me.Text = strText
            Me.CurrStatement = intCount
            Me.TotalStatements = intTotal
        End Sub
    End Class

    Private WithEvents m_bwUpgrade As BackgroundWorker

    Private m_lstChangeLogPCS As List(Of String)
    Private m_lstChangeLogRALBETO As List(Of String)

    Public Property ConnectionPCS As SqlConnection
    Public Property TransactionPCS As SqlTransaction
    Public Property ConnectionRALBETO As SqlConnection
    Public Property TransactionRALBETO As SqlTransaction

    ''' <summary>
    ''' Stays Nothing unless the worker finished without error.
    ''' </summary>
    Public ReadOnly Property ChangeLogPCS As List(Of String)
        Get
            Return m_lstChangeLogPCS
        End Get
    End Property

    Public ReadOnly Property ChangeLogRALBETO As List(Of String)
        Get
            Return m_lstChangeLogRALBETO
        End Get
    End Property

    Private Sub frmDatabaseUpgrade_Load(sender As Object, e As EventArgs) Handles Me.Load
        m_bwUpgrade = New BackgroundWorker()
        m_bwUpgrade.WorkerReportsProgress = True
        m_bwUpgrade.WorkerSupportsCancellation = False
        m_bwUpgrade.RunWorkerAsync()
    End Sub

    Private Sub m_bwUpgrade_DoWork(sender As Object, e As DoWorkEventArgs) Handles m_bwUpgrade.DoWork
        Dim lstChangeLogPCS As List(Of String) = New List(Of String)()
        Dim lstChangeLogRALBETO As List(Of String) = New List(Of String)()

        Dim intCount As Integer = 0

        ' A database is skipped unless both its connection and its transaction are set.
        If (Me.ConnectionPCS IsNot Nothing) AndAlso (Me.TransactionPCS IsNot Nothing) Then
            Me.m_bwUpgrade.ReportProgress(0, New Status("Loading PCS schema..."))
            Dim databaseNewPCS As Database = Schema.LoadSchemaFromFile(Path.Combine(New FileInfo([Assembly].GetExecutingAssembly().Location).DirectoryName, "PCS Database.xml"))

            Me.m_bwUpgrade.ReportProgress(0, New Status("Examining PCS database..."))
            Dim databaseCurrentPCS As Database = Schema.GetDatabaseSchema(Me.ConnectionPCS, Me.TransactionPCS)

            Me.m_bwUpgrade.ReportProgress(0, New Status("Generating PCS upgrade actions..."))
            Dim lstUpgradeScriptsPCS As List(Of String) = Schema.GenerateUpgradeScripts(databaseCurrentPCS, databaseNewPCS, lstChangeLogPCS)

            Dim i As Integer = 0
            While (i < lstUpgradeScriptsPCS.Count)
                ' The index is zero-based, so with 3 scripts the bar shows 0/3, 1/3 and 2/3 before
                ' each runs; a full bar appears only in the final report.
                Me.m_bwUpgrade.ReportProgress(0, New Status("Performing PCS action " & (i + 1) & " of " & lstUpgradeScriptsPCS.Count & "...", i, lstUpgradeScriptsPCS.Count))

                ' An exception here ends DoWork and arrives as e.Error, leaving earlier statements
                ' pending in the uncommitted transaction.
                Using sqlCommand As SqlCommand = New SqlCommand(lstUpgradeScriptsPCS(i), Me.ConnectionPCS, Me.TransactionPCS)
                    sqlCommand.ExecuteNonQuery()
                End Using

                ' The counter spans both databases, e.g. 3 PCS and 2 RALBETO actions report 5.
                intCount += 1
                i += 1
            End While
        End If

        If (Me.ConnectionRALBETO IsNot Nothing) AndAlso (Me.TransactionRALBETO IsNot Nothing) Then
            Me.m_bwUpgrade.ReportProgress(0, New Status("Loading RALBETO schema..."))
            Dim databaseNewRALBETO As Database = Schema.LoadSchemaFromFile(Path.Combine(New FileInfo([Assembly].GetExecutingAssembly().Location).DirectoryName, "RALBETO Database.xml"))

            Me.m_bwUpgrade.ReportProgress(0, New Status("Examining RALBETO database..."))
            Dim databaseCurrentRALBETO As Database = Schema.GetDatabaseSchema(Me.ConnectionRALBETO, Me.TransactionRALBETO)

            Me.m_bwUpgrade.ReportProgress(0, New Status("Generating RALBETO upgrade actions..."))
            Dim lstUpgradeScriptsRALBETO As List(Of String) = Schema.GenerateUpgradeScripts(databaseCurrentRALBETO, databaseNewRALBETO, lstChangeLogRALBETO)

            Dim i As Integer = 0
            While (i < lstUpgradeScriptsRALBETO.Count)
                Me.m_bwUpgrade.ReportProgress(0, New Status("Performing RALBETO action " & (i + 1) & " of " & lstUpgradeScriptsRALBETO.Count & "...", i, lstUpgradeScriptsRALBETO.Count))

                Using sqlCommand As SqlCommand = New SqlCommand(lstUpgradeScriptsRALBETO(i), Me.ConnectionRALBETO, Me.TransactionRALBETO)
                    sqlCommand.ExecuteNonQuery()
                End Using

                intCount += 1
                i += 1
            End While
        End If

        ' Value and Maximum are both the total, so zero actions gives an empty 0/0 bar.
        Me.m_bwUpgrade.ReportProgress(0, New Status("Upgrade complete. " & intCount & " actions performed.", intCount, intCount))
        ' The change logs travel through Result so the fields are assigned only on the UI thread
        ' in RunWorkerCompleted.
        e.Result = New Tuple(Of List(Of String), List(Of String))(lstChangeLogPCS, lstChangeLogRALBETO)
    End Sub

    Private Sub m_bwUpgrade_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles m_bwUpgrade.ProgressChanged
        ' Every ReportProgress call in DoWork passes a Status, so the cast holds.
        Dim objStatus As Status = CType(e.UserState, Status)

        Me.lblStatus.Text = objStatus.Text

        ' Maximum is set before Value so that Value is never checked against the previous,
        ' possibly smaller, maximum.
        Me.pbProgress.Maximum = objStatus.TotalStatements
        Me.pbProgress.Value = objStatus.CurrStatement
    End Sub

    Private Sub m_bwUpgrade_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles m_bwUpgrade.RunWorkerCompleted
        If e.Error Is Nothing Then
            ' Closing is deferred to the timer tick so the final status stays visible briefly.
            Me.timCloseTimer.Enabled = True

            Dim tplChangeLogs As Tuple(Of List(Of String), List(Of String)) = CType(e.Result, Tuple(Of List(Of String), List(Of String)))
            Me.m_lstChangeLogPCS = tplChangeLogs.Item1
            Me.m_lstChangeLogRALBETO = tplChangeLogs.Item2
        Else
            MessageBox.Show(Me, "Failed to upgrade your database. Please contact your software vendor." & vbNewLine & vbNewLine & e.Error.[GetType]().ToString() & ": " & e.Error.Message, "Upgrade Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            ' Setting DialogResult on a modally shown form closes it.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub timCloseTimer_Tick(sender As Object, e As EventArgs) Handles timCloseTimer.Tick
        ' Disabled first so the tick cannot fire again while the form closes.
        Me.timCloseTimer.Enabled = False
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
