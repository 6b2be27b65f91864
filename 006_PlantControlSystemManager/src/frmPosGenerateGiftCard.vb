' Generates a batch of gift cards on a background worker, saves each one to the database, and can
' also write the batch to a CSV file the user picks. The OK handler locks the inputs, copies the
' settings into a WorkParams object and starts the worker. DoWork uses one connection and
' transaction to draw unique random codes and insert a card row and a log row per code, then
' commits or rolls back. Progress events move the progress bar, and the completion handler stores
' the table for NewCards and closes the dialog with OK, or re-enables the inputs.
Imports System.ComponentModel, System.IO, System.Security.Cryptography

Public Class frmPosGenerateGiftCard
    ''' <summary>
    ''' Created in Load, so it is Nothing before the form loads. WithEvents lets the Handles clauses
    ''' below attach to it.
    ''' </summary>
    Private WithEvents m_bwGenerate As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Set only when a run finishes without error or cancellation, so NewCards is Nothing until
    ''' then.
    ''' </summary>
    Private m_dtNewCards As clsDbGiftCard.clsDtGiftCard
    ''' <summary>
    ''' Set by Closing when a close is attempted during a run, so the completion handler can close
    ''' the form once the cancelled worker stops.
    ''' </summary>
    Private m_blnCloseWhenDone As Boolean

    ''' <summary>
    ''' Holds the control values read on the UI thread, so DoWork never touches controls from the
    ''' worker thread.
    ''' </summary>
    Private Class WorkParams
        Public ReadOnly Property NumCards As Integer
        Public ReadOnly Property VariablePrice As Boolean
        Public ReadOnly Property CardValue As Decimal
        ''' <summary>
        ''' Nothing means the batch is not exported.
        ''' </summary>
        Public ReadOnly Property ExportFile As String

        Public Sub New(ByVal intNumCards As Integer, ByVal blnVariablePrice As Boolean, ByVal decCardValue As Decimal, ByVal strExportFile As String)
            Me.NumCards = intNumCards
            Me.VariablePrice = blnVariablePrice
            Me.CardValue = decCardValue
            Me.ExportFile = strExportFile
        End Sub
    End Class

    ''' <summary>
    ''' Reads the checkbox live, so it reflects its state at the moment it is read.
    ''' </summary>
    Friend ReadOnly Property ExportWhenDone As Boolean

        Get
            Return Me.chkExport.Checked
        End Get
    End Property

    ''' <summary>
    ''' Meant to be read by the caller after the dialog returns OK.
    ''' </summary>
    Friend ReadOnly Property NewCards As clsDbGiftCard.clsDtGiftCard

        Get
            Return Me.m_dtNewCards
        End Get
    End Property

    Private Sub frmPosGenerateGiftCards_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.m_bwGenerate = New BackgroundWorker()
        ' Without these two flags, ReportProgress and CancelAsync throw InvalidOperationException.
        Me.m_bwGenerate.WorkerReportsProgress = True
        Me.m_bwGenerate.WorkerSupportsCancellation = True
    End Sub

    Private Sub frmPosGenerateGiftCards_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        ' This requests cancellation and keeps the form open until the worker finishes. The worker
        ' checks for it after each card and then rolls back.
        If Me.m_bwGenerate.IsBusy = True Then
            Me.m_bwGenerate.CancelAsync()
            Me.m_blnCloseWhenDone = True
            e.Cancel = True
        End If
    End Sub

    Private Sub chkVariablePrice_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkVariablePrice.CheckedChanged
        ' In variable-price mode DoWork ignores CardValue, so the value box is disabled.
        Me.nudValue.Enabled = (Me.chkVariablePrice.Checked = False)
    End Sub

    Private Sub butOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butOK.Click
        Me.nudNumVouchers.Enabled = False
        Me.nudValue.Enabled = False
        Me.chkExport.Enabled = False
        Me.butOK.Enabled = False

        ' The maximum equals the card count because DoWork reports card indexes from 0 and finally
        ' reports NumCards, not percentages.
        Me.pbProgress.Maximum = Me.nudNumVouchers.Value

        If Me.chkExport.Checked = True Then
            Using sfd As New SaveFileDialog()
                sfd.Title = "Export gift cards for printing"
                sfd.Filter = "CSV Files|*.csv|All Files (*.*)|*.*"
                sfd.DefaultExt = ".csv"
                sfd.AddExtension = True

                If sfd.ShowDialog() = DialogResult.OK Then
                    'Generate gift cards and export
                    Me.m_bwGenerate.RunWorkerAsync(New WorkParams(Me.nudNumVouchers.Value, Me.chkVariablePrice.Checked, Me.nudValue.Value, sfd.FileName))
                Else
                    ' The user cancelled the save dialog, so nothing ran and the inputs are
                    ' unlocked again.
                    Me.nudNumVouchers.Enabled = True
                    Me.nudValue.Enabled = True
                    Me.chkExport.Enabled = True
                    Me.butOK.Enabled = True
                End If
            End Using
        Else
            'Generate gift cards but don't export
            Me.m_bwGenerate.RunWorkerAsync(New WorkParams(Me.nudNumVouchers.Value, Me.chkVariablePrice.Checked, Me.nudValue.Value, Nothing))
        End If
    End Sub

    Private Sub m_bwGenerate_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles m_bwGenerate.DoWork
        Dim wpThisWork As WorkParams = DirectCast(e.Argument, WorkParams)
        Dim dtNewCards As New clsDbGiftCard.clsDtGiftCard()
        Dim lsGiftCardNumbers As List(Of String)
        Dim drNewGiftCard As clsDbGiftCard.clsDrGiftCard

        ' All codes, inserts and log rows share one transaction, so a rollback discards the whole
        ' batch.
        Using scConnection As New Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()

            Using stTransaction As Data.SqlClient.SqlTransaction = scConnection.BeginTransaction()
                'Generate list of new gift card numbers
                lsGiftCardNumbers = Me.GenerateGiftCardNumber(scConnection, stTransaction, wpThisWork.NumCards, 16)

                ' The loop index also serves as the progress value.
                For intGiftCardNumber As Integer = 0 To wpThisWork.NumCards - 1
                    'Report progress
                    Me.m_bwGenerate.ReportProgress(intGiftCardNumber)

                    'Create new gift card
                    drNewGiftCard = dtNewCards.NewGiftCardRow()

                    ' The code list holds exactly NumCards entries, one per index.
                    drNewGiftCard.Code = lsGiftCardNumbers(intGiftCardNumber)
                    drNewGiftCard.Created = DateTime.Now
                    drNewGiftCard.Active = False

                    ' Fixed price: initial and current value both equal CardValue, and the log
                    ' records it as both amount added and new balance, e.g. 25.00 gives
                    ' AmountAdded 25.00 and NewBalance 25.00. Variable price: the value is left
                    ' null and the log records null amounts with a balance of 0.
                    If wpThisWork.VariablePrice = False Then
                        drNewGiftCard.InitialValue = wpThisWork.CardValue
                        drNewGiftCard.CurrentValue = wpThisWork.CardValue

                        'Insert the new gift card into the database
                        drNewGiftCard.GiftCardID = clsDbGiftCard.Insert(scConnection, stTransaction, drNewGiftCard.Code, drNewGiftCard.Created, Nothing, drNewGiftCard.InitialValue, drNewGiftCard.InitialValue, False)

                        'Record log
                        Me.RecordLog(scConnection, stTransaction, drNewGiftCard.GiftCardID, "Create", drNewGiftCard.InitialValue, Nothing, drNewGiftCard.InitialValue)
                    Else
                        'Insert the new gift card into the database
                        drNewGiftCard.GiftCardID = clsDbGiftCard.Insert(scConnection, stTransaction, drNewGiftCard.Code, drNewGiftCard.Created, Nothing, Nothing, Nothing, False)

                        'Record log
                        Me.RecordLog(scConnection, stTransaction, drNewGiftCard.GiftCardID, "Create", Nothing, Nothing, 0)
                    End If

                    'Add the new gift card to the datatable of new gift cards
                    dtNewCards.Rows.Add(drNewGiftCard)

                    'Check if cancelled
                    If Me.m_bwGenerate.CancellationPending = True Then
                        ' Cancellation is checked only after a card is fully inserted and added,
                        ' so the loop never stops halfway through a card.
                        Exit For
                    End If
                Next

                ' Checked again after the loop so that a cancellation requested during the last
                ' card still rolls the batch back.
                If Me.m_bwGenerate.CancellationPending = True Then
                    'Do not commit transaction
                    stTransaction.Rollback()
                    ' The table is discarded and e.Cancel is set, so RunWorkerCompleted sees
                    ' Cancelled and never uses a partial result.
                    dtNewCards.Clear()
                    dtNewCards.Dispose()
                    dtNewCards = Nothing
                    e.Cancel = True
                Else
                    'Commit transaction
                    stTransaction.Commit()
                End If
            End Using

            scConnection.Close()
        End Using

        'Export the file if desired
        If e.Cancel = False AndAlso wpThisWork.ExportFile IsNot Nothing Then
            ' The export runs after the commit, so an exception here reaches RunWorkerCompleted as
            ' an error while the cards stay saved. FileMode.Create overwrites an existing file.
            Using fsExportStream As New FileStream(wpThisWork.ExportFile, FileMode.Create, FileAccess.Write)
                Call modCsv.WriteDataTableToCsv(fsExportStream, dtNewCards, True)
            End Using
        End If

        ' Fills the bar to its maximum even if the loop stopped early.
        Me.m_bwGenerate.ReportProgress(wpThisWork.NumCards)

        e.Result = dtNewCards
    End Sub

    Private Sub m_bwGenerate_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles m_bwGenerate.ProgressChanged
        ' The value is a card count, not a percentage. It stays in range because Maximum was set
        ' to the card count.
        Me.pbProgress.Value = e.ProgressPercentage
    End Sub

    Private Sub m_bwGenerate_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles m_bwGenerate.RunWorkerCompleted
        If e.Cancelled = False Then
            If e.Error Is Nothing Then
                Me.m_dtNewCards = e.Result

                If Me.chkExport.Checked = True Then
                    MsgBox("Cards successfully generated and exported.", MsgBoxStyle.Information, "Export for Printing")
                Else
                    MsgBox("Generation successful.", MsgBoxStyle.Information, "Generate Gift Cards")
                End If

                ' Setting DialogResult on a modal form closes it and returns OK to the caller.
                Me.DialogResult = DialogResult.OK
            Else
                ' Any exception from DoWork lands here, whether from the database or the file, and
                ' the inputs are unlocked so the user can try again.
                MsgBox("Error exporting gift cards for printing." & vbNewLine & vbNewLine & e.Error.Message & vbNewLine & vbNewLine & e.Error.StackTrace, MsgBoxStyle.Critical, "Error")
                Me.nudNumVouchers.Enabled = True
                Me.nudValue.Enabled = True
                Me.chkExport.Enabled = True
                Me.butOK.Enabled = True
            End If
        Else
            Me.nudNumVouchers.Enabled = True
            Me.nudValue.Enabled = True
            Me.chkExport.Enabled = True
            Me.butOK.Enabled = True

            ' The worker is no longer busy at this point, so Closing lets this close through.
            If Me.m_blnCloseWhenDone = True Then
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads every existing code under a table lock, then builds intNumCodes strings of
    ''' intNumDigits decimal digits. Any string that matches an existing or already generated code
    ''' is redrawn.
    ''' </summary>
    Private Function GenerateGiftCardNumber(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal stTransaction As Data.SqlClient.SqlTransaction, ByVal intNumCodes As Integer, ByVal intNumDigits As Integer) As List(Of String)
        Dim lsExistingCodes As New List(Of String)
        Dim strSQL As String
        ' A one-byte buffer, refilled once for each digit.
        Dim bData As Byte() = New Byte(0) {}
        Dim strResult As String
        Dim lsNewGiftCardNumbers As New List(Of String)

        'Get the list of all existing gift card numbers
        strSQL = "SELECT [Code] FROM [GiftCard] WITH (TABLOCK, HOLDLOCK)"
        Using cmCodes As New Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            Using drCodes As Data.SqlClient.SqlDataReader = cmCodes.ExecuteReader()
                Try
                    Do While drCodes.Read() = True
                        ' Each code goes into the list so generated codes can be checked against
                        ' it.
                        lsExistingCodes.Add(drCodes(0))
                    Loop
                Finally
                    drCodes.Close()
                End Try
            End Using
        End Using

        'Generate list of new gift card numbers
        For i As Integer = 0 To (intNumCodes - 1) Step 1
' The jump target for a redraw, which restarts the current code without advancing i.
retry:
            strResult = String.Empty

            Using rg As New RNGCryptoServiceProvider()
                For j As Integer = 0 To (intNumDigits - 1) Step 1
                    rg.GetBytes(bData)

                    ' Scales a byte from 0 to 255 into a digit from 0 to 9. For example, 200 gives
                    ' 200/256*10 = 7.8125, and Int truncates it to 7, while 255 gives 9. Leading
                    ' zeros are kept because the result is a string.
                    strResult &= Int((CType(bData(0), Single) / 256.0F) * 10.0F)
                Next
            End Using

            If lsExistingCodes.Contains(strResult) = True Then
                GoTo retry   'Bad code, generate new code
            Else
                ' Adding the code to the existing list stops later iterations from producing it
                ' again in the same batch.
                lsExistingCodes.Add(strResult) 'Make sure this new number can't be used for any of the following numbers
                lsNewGiftCardNumbers.Add(strResult)
            End If
        Next

        'Return result
        Return lsNewGiftCardNumbers
    End Function

    ''' <summary>
    ''' Writes one GiftCardLog row on the caller's transaction, so it commits or rolls back together
    ''' with the card insert.
    ''' </summary>
    Private Sub RecordLog(ByVal scConnection As Data.SqlClient.SqlConnection, ByVal stTransaction As Data.SqlClient.SqlTransaction, ByVal intGiftCardID As Integer, ByVal strOperation As String, ByVal decAmountAdded As Nullable(Of Decimal), ByVal decAmountDeducted As Nullable(Of Decimal), ByVal decNewBalance As Decimal)
        ' The log key is generated in the client as a new GUID rather than by the database.
        Dim gdGiftCardLogID As Guid = Guid.NewGuid()
        Dim strSQL As String

        strSQL = "INSERT INTO [GiftCardLog] ([GiftCardLogID], [GiftCardID], [Operation], [AmountAdded], [AmountDeducted], [NewBalance]) VALUES (@GiftCardLogID, @GiftCardID, @Operation, @AmountAdded, @AmountDeducted, @NewBalance)"
        Using cmLog As New Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmLog.Parameters.Add("@GiftCardLogID", SqlDbType.UniqueIdentifier).Value = gdGiftCardLogID
            cmLog.Parameters.Add("@GiftCardID", SqlDbType.Int).Value = intGiftCardID
            cmLog.Parameters.Add("@Operation", SqlDbType.VarChar).Value = strOperation

            ' An amount of Nothing is stored as SQL NULL. The new balance below is always a
            ' concrete value.
            If decAmountAdded.HasValue = True Then
                cmLog.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = decAmountAdded.Value
            Else
                cmLog.Parameters.Add("@AmountAdded", SqlDbType.Decimal).Value = DBNull.Value
            End If
            If decAmountDeducted.HasValue = True Then
                cmLog.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = decAmountDeducted.Value
            Else
                cmLog.Parameters.Add("@AmountDeducted", SqlDbType.Decimal).Value = DBNull.Value
            End If

            cmLog.Parameters.Add("@NewBalance", SqlDbType.Decimal).Value = decNewBalance

            cmLog.ExecuteNonQuery()
        End Using
    End Sub
End Class
