Imports System.Data.SqlClient
Imports System.Reflection

''' <summary>
''' Holds only shared entry points; the private constructor blocks instances.
''' </summary>
Friend Class DatabaseUpgrade

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns True when either database's stored version is below the running program's version.
    ''' </summary>
    Public Shared Function IsDatabaseUpgradeNeeded(ByVal strConnectionStringPCS As String, ByVal strConnectionStringRALBETO As String) As Boolean
        Dim bReturn As Boolean

        ' The PCS connection and transaction open first and are disposed last, so the RALBETO pair
        ' is always nested inside them and closed before them.
        Using scConnectionPCS As SqlConnection = New SqlConnection(strConnectionStringPCS)
            scConnectionPCS.Open()

            Using stTransactionPCS As SqlTransaction = scConnectionPCS.BeginTransaction()
                Using scConnectionRALBETO As SqlConnection = New SqlConnection(strConnectionStringRALBETO)
                    scConnectionRALBETO.Open()

                    Using stTransactionRALBETO As SqlTransaction = scConnectionRALBETO.BeginTransaction()
                        ' OrElse skips the RALBETO check when PCS already needs an upgrade.
                        bReturn = CheckDatabaseUpgradeNeededPCS(scConnectionPCS, stTransactionPCS) OrElse CheckDatabaseUpgradeNeededRALBETO(scConnectionRALBETO, stTransactionRALBETO)
                        ' Rolled back rather than committed, so any version row inserted while
                        ' reading is discarded.
                        stTransactionRALBETO.Rollback()
                    End Using

                    scConnectionRALBETO.Close()
                End Using

                stTransactionPCS.Rollback()
            End Using

            scConnectionPCS.Close()
        End Using

        ' The result is read only after both connections are disposed; an exception from opening
        ' or querying either database propagates instead of returning a value.
        Return bReturn
    End Function

    ''' <summary>
    ''' Checks only the PCS database, with the same read-then-roll-back pattern as the combined
    ''' check.
    ''' </summary>
    Public Shared Function IsDatabaseUpgradeNeededPCS(ByVal strConnectionStringPCS As String) As Boolean
        Dim bReturn As Boolean

        Using scConnectionPCS As SqlConnection = New SqlConnection(strConnectionStringPCS)
            scConnectionPCS.Open()

            Using stTransactionPCS As SqlTransaction = scConnectionPCS.BeginTransaction()
                bReturn = CheckDatabaseUpgradeNeededPCS(scConnectionPCS, stTransactionPCS)
                stTransactionPCS.Rollback()
            End Using

            scConnectionPCS.Close()
        End Using

        Return bReturn
    End Function

    ''' <summary>
    ''' Checks only the RALBETO database, with the same read-then-roll-back pattern as the combined
    ''' check.
    ''' </summary>
    Public Shared Function IsDatabaseUpgradeNeededRALBETO(ByVal strConnectionStringRALBETO As String) As Boolean
        Dim bReturn As Boolean

        Using scConnectionRALBETO As SqlConnection = New SqlConnection(strConnectionStringRALBETO)
            scConnectionRALBETO.Open()

            Using stTransactionRALBETO As SqlTransaction = scConnectionRALBETO.BeginTransaction()
                bReturn = CheckDatabaseUpgradeNeededRALBETO(scConnectionRALBETO, stTransactionRALBETO)
                stTransactionRALBETO.Rollback()
            End Using

            scConnectionRALBETO.Close()
        End Using

        Return bReturn
    End Function

    ''' <summary>
    ''' Returns True only when an upgrade ran and its dialog ended OK. Returns False when neither
    ''' database is older.
    ''' </summary>
    Public Shared Function UpgradeDatabase(ByVal strConnectionStringPCS As String, ByVal strConnectionStringRALBETO As String) As Boolean
        ' Stays False when neither check finds an older database, since none of the three upgrade
        ' branches then runs.
        Dim bReturn As Boolean = False

        ' Both transactions stay open for the whole upgrade, including while the modal dialog is
        ' shown. Any locks they take are held until the commit or rollback below.
        Using scConnectionPCS As SqlConnection = New SqlConnection(strConnectionStringPCS)
            scConnectionPCS.Open()

            Using stTransactionPCS As SqlTransaction = scConnectionPCS.BeginTransaction()
                Using scConnectionRALBETO As SqlConnection = New SqlConnection(strConnectionStringRALBETO)
                    scConnectionRALBETO.Open()

                    Using stTransactionRALBETO As SqlTransaction = scConnectionRALBETO.BeginTransaction()
                        Try
                            ' Unlike the OrElse in IsDatabaseUpgradeNeeded, both checks always run
                            ' here, because the branch below needs both answers.
                            Dim bUpgradeNeededPCS As Boolean = CheckDatabaseUpgradeNeededPCS(scConnectionPCS, stTransactionPCS)
                            Dim bUpgradeNeededRALBETO As Boolean = CheckDatabaseUpgradeNeededRALBETO(scConnectionRALBETO, stTransactionRALBETO)

                            If bUpgradeNeededPCS Then
                                If bUpgradeNeededRALBETO Then
                                    bReturn = PerformDatabaseUpgrade(scConnectionPCS, stTransactionPCS, scConnectionRALBETO, stTransactionRALBETO)
                                Else
                                    bReturn = PerformDatabaseUpgradePCS(scConnectionPCS, stTransactionPCS)
                                End If
                            ElseIf bUpgradeNeededRALBETO Then
                                bReturn = PerformDatabaseUpgradeRALBETO(scConnectionRALBETO, stTransactionRALBETO)
                            End If

                            ' Both commit only after every step returns. Any exception rolls back
                            ' both and is rethrown to the caller.
                            stTransactionRALBETO.Commit()
                            ' A dialog that does not end OK returns False without an exception, so
                            ' this commit still runs with the stored versions unchanged, and the
                            ' next check again reports an upgrade.
                            stTransactionPCS.Commit()
                        Catch ex As Exception
                            ' Rolls back in the reverse of the commit order. The bare Throw
                            ' rethrows the original exception with its stack trace.
                            stTransactionRALBETO.Rollback()
                            stTransactionPCS.Rollback()
                            Throw
                        End Try
                    End Using

                    scConnectionRALBETO.Close()
                End Using
            End Using

            scConnectionPCS.Close()
        End Using

        Return bReturn
    End Function

    ''' <summary>
    ''' Old versions are read before the schema upgrade so the data migrations compare against the
    ''' versions the databases had before it.
    ''' </summary>
    Private Shared Function PerformDatabaseUpgrade(ByVal scConnectionPCS As SqlConnection, ByVal stTransactionPCS As SqlTransaction, ByVal scConnectionRALBETO As SqlConnection, ByVal stTransactionRALBETO As SqlTransaction) As Boolean
        ' Both versions are read inside the caller's transactions, before the dialog receives the
        ' same connections and transactions.
        Dim vOldVersionPCS As Version = GetCurrentDatabaseVersion(scConnectionPCS, stTransactionPCS)
        Dim vOldVersionRALBETO As Version = GetCurrentDatabaseVersion(scConnectionRALBETO, stTransactionRALBETO)

        Dim lstChangeLogPCS As List(Of String)
        Dim lstChangeLogRALBETO As List(Of String)

        ' The dialog gets the open connections and transactions, so whatever it runs belongs to
        ' the same transactions and commits or rolls back with the data migrations and version
        ' updates.
        Using frmUpgrade As frmDatabaseUpgrade = New frmDatabaseUpgrade()
            frmUpgrade.ConnectionPCS = scConnectionPCS
            frmUpgrade.TransactionPCS = stTransactionPCS
            frmUpgrade.ConnectionRALBETO = scConnectionRALBETO
            frmUpgrade.TransactionRALBETO = stTransactionRALBETO

            ' Any result other than OK skips the data migrations and the version updates.
            If frmUpgrade.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Return False
            End If

            lstChangeLogPCS = frmUpgrade.ChangeLogPCS
            lstChangeLogRALBETO = frmUpgrade.ChangeLogRALBETO
        End Using

        ' GetNewDatabaseVersion is read once per call. Within one process it returns the same
        ' entry-assembly version each time, so the migration gate and the stored version agree.
        PerformDataUpgradePCS(scConnectionPCS, stTransactionPCS, lstChangeLogPCS, vOldVersionPCS, GetNewDatabaseVersion())
        PerformDataUpgradeRALBETO(scConnectionRALBETO, stTransactionRALBETO, lstChangeLogRALBETO, vOldVersionRALBETO, GetNewDatabaseVersion())

        ' The version is written after the migrations, in the same transaction, so it commits
        ' together with them.
        SetCurrentDatabaseVersion(scConnectionPCS, stTransactionPCS, GetNewDatabaseVersion())
        SetCurrentDatabaseVersion(scConnectionRALBETO, stTransactionRALBETO, GetNewDatabaseVersion())

        Return True
    End Function

    ''' <summary>
    ''' Single-database form of PerformDatabaseUpgrade for when only PCS is older. It follows the
    ''' same order: read the old version, show the dialog, migrate data, write the version.
    ''' </summary>
    Private Shared Function PerformDatabaseUpgradePCS(ByVal scConnectionPCS As SqlConnection, ByVal stTransactionPCS As SqlTransaction) As Boolean
        Dim vOldVersionPCS As Version = GetCurrentDatabaseVersion(scConnectionPCS, stTransactionPCS)

        Dim lstChangeLogPCS As List(Of String)

        Using frmUpgrade As frmDatabaseUpgrade = New frmDatabaseUpgrade()
            frmUpgrade.ConnectionPCS = scConnectionPCS
            frmUpgrade.TransactionPCS = stTransactionPCS
            ' Only PCS is handed to the dialog; the RALBETO connection and transaction properties
            ' are set to Nothing.
            frmUpgrade.ConnectionRALBETO = Nothing
            frmUpgrade.TransactionRALBETO = Nothing

            If frmUpgrade.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Return False
            End If

            lstChangeLogPCS = frmUpgrade.ChangeLogPCS
        End Using

        PerformDataUpgradePCS(scConnectionPCS, stTransactionPCS, lstChangeLogPCS, vOldVersionPCS, GetNewDatabaseVersion())
        ' Written in the same transaction as the migration, so the new version commits together
        ' with it.
        SetCurrentDatabaseVersion(scConnectionPCS, stTransactionPCS, GetNewDatabaseVersion())

        Return True
    End Function

    ''' <summary>
    ''' Single-database form of PerformDatabaseUpgrade for when only RALBETO is older. It keeps the
    ''' same order as the combined form.
    ''' </summary>
    Private Shared Function PerformDatabaseUpgradeRALBETO(ByVal scConnectionRALBETO As SqlConnection, ByVal stTransactionRALBETO As SqlTransaction) As Boolean
        Dim vOldVersionRALBETO As Version = GetCurrentDatabaseVersion(scConnectionRALBETO, stTransactionRALBETO)

        Dim lstChangeLogRALBETO As List(Of String)

        Using frmUpgrade As frmDatabaseUpgrade = New frmDatabaseUpgrade()
            ' Only RALBETO is handed to the dialog; the PCS connection and transaction properties
            ' are set to Nothing.
            frmUpgrade.ConnectionPCS = Nothing
            frmUpgrade.TransactionPCS = Nothing
            frmUpgrade.ConnectionRALBETO = scConnectionRALBETO
            frmUpgrade.TransactionRALBETO = stTransactionRALBETO

            If frmUpgrade.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Return False
            End If

            lstChangeLogRALBETO = frmUpgrade.ChangeLogRALBETO
        End Using

        ' The data step here has no body, so after an OK dialog only the version update below
        ' changes RALBETO.
        PerformDataUpgradeRALBETO(scConnectionRALBETO, stTransactionRALBETO, lstChangeLogRALBETO, vOldVersionRALBETO, GetNewDatabaseVersion())
        SetCurrentDatabaseVersion(scConnectionRALBETO, stTransactionRALBETO, GetNewDatabaseVersion())

        Return True
    End Function

    Private Shared Function CheckDatabaseUpgradeNeededPCS(ByVal scConnectionPCS As SqlConnection, ByVal stTransactionPCS As SqlTransaction) As Boolean
        Return GetCurrentDatabaseVersion(scConnectionPCS, stTransactionPCS) < GetNewDatabaseVersion()
    End Function

    Private Shared Function CheckDatabaseUpgradeNeededRALBETO(ByVal scConnectionRALBETO As SqlConnection, ByVal stTransactionRALBETO As SqlTransaction) As Boolean
        Return GetCurrentDatabaseVersion(scConnectionRALBETO, stTransactionRALBETO) < GetNewDatabaseVersion()
    End Function

    Private Shared Function GetCurrentDatabaseVersion(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As Version
        ' Both databases keep their version in a Config row keyed 'PCSManagerVersion', so one
        ' query serves either connection.
        Dim strSQL As String = "SELECT [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = 'PCSManagerVersion'"
        Dim s As Object

        Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
            ' ExecuteScalar returns Nothing when no row matches and DBNull when the matching value
            ' is NULL. Both cases fall through to the insert below.
            s = scCommand.ExecuteScalar()
        End Using

        If (s IsNot Nothing) AndAlso (Not TypeOf s Is DBNull) Then
            Return New Version(DirectCast(s, String))
        End If

        ' Seeds the missing key in the caller's transaction. The check functions roll this insert
        ' back; UpgradeDatabase keeps it when it commits.
        strSQL = "INSERT INTO [Config] ([fldConfigKey], [fldConfigValue]) VALUES ('PCSManagerVersion', '0.0.0.0')"
        Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
            scCommand.ExecuteNonQuery()
        End Using

        Return New Version(0, 0, 0, 0)
    End Function

    ''' <summary>
    ''' Updates first; if no row matched, the version row is inserted.
    ''' </summary>
    Private Shared Sub SetCurrentDatabaseVersion(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal vVersion As Version)
        Dim strSQL As String = "UPDATE [Config] SET [fldConfigValue] = @Value WHERE [fldConfigKey] = 'PCSManagerVersion'"
        Dim intRowsAffected As Integer

        Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
            scCommand.Parameters.Add("@Value", SqlDbType.VarChar).Value = vVersion.ToString()
            intRowsAffected = scCommand.ExecuteNonQuery()
        End Using

        ' Zero affected rows means the key row is absent. The insert then creates it, so the
        ' version is stored whether or not the row existed beforehand.
        If intRowsAffected = 0 Then
            strSQL = "INSERT INTO [Config] ([fldConfigKey], [fldConfigValue]) VALUES ('PCSManagerVersion', @Value)"
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.Add("@Value", SqlDbType.VarChar).Value = vVersion.ToString()
                scCommand.ExecuteNonQuery()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Version of the running executable, not of this assembly.
    ''' </summary>
    Private Shared Function GetNewDatabaseVersion() As Version
        ' Reads the version of the process's entry executable, so the target version follows
        ' whichever program hosts this code.
        Return [Assembly].GetEntryAssembly().GetName().Version
    End Function

    Private Shared Function TestDatabaseVersion(ByVal vTestVersion As Version, ByVal vOldVersion As Version, ByVal vNewVersion As Version) As Boolean
        Return (vOldVersion < vTestVersion) AndAlso (vNewVersion >= vTestVersion)
    End Function

    ''' <summary>
    ''' Each migration is gated by TestDatabaseVersion so it runs once, on the upgrade that passes
    ''' its version.
    ''' </summary>
    Private Shared Sub PerformDataUpgradePCS(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lstChangeLog As List(Of String), ByVal vOldVersion As Version, ByVal vNewVersion As Version)
        If TestDatabaseVersion(New Version(2, 9, 1, 0), vOldVersion, vNewVersion) Then
            CopySaleReceiptTemplate(scConnection, stTransaction)
        End If
    End Sub

    ''' <summary>
    ''' Duplicates the "Sale Receipt" template under two new names, with its XSLT and options,
    ''' inside the upgrade transaction.
    ''' </summary>
    Private Shared Sub CopySaleReceiptTemplate(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' Make a copy of the sale receipt template to keep custom sale receipt templates after update.

        Dim intSaleReceiptSortOrder As Integer

        ' Without a "Sale Receipt" template or its XSLT there is nothing to copy.
        If Not clsDbPosReceipts.DoesSaleReceiptTemplateExist(scConnection, stTransaction, "Sale Receipt") Then
            Return
        End If

        ' A template row can exist without readable XSLT; in that case no copies are made.
        Dim strSaleReceiptXslt As String = clsDbPosReceipts.GetReceiptXslt(scConnection, stTransaction, "Sale Receipt")
        If strSaleReceiptXslt Is Nothing Then
            Return
        End If

        ' Each copy is skipped if its name already exists, so a repeat run adds no duplicates.
        If Not clsDbPosReceipts.DoesSaleReceiptTemplateExist(scConnection, stTransaction, "Sale Receipt 2") Then
            ' The sort order is read again before each insert, so each copy gets the value
            ' current at its own insert.
            intSaleReceiptSortOrder = clsDbPosReceipts.GetNextReceiptSortOrder(scConnection, stTransaction)
            ' Each copy stores the XSLT text read once above, so both new templates start
            ' identical to "Sale Receipt".
            clsDbPosReceipts.Insert(scConnection, stTransaction, "Sale Receipt 2", intSaleReceiptSortOrder, strSaleReceiptXslt)
            ' Options come from the original "Sale Receipt", not from a copy made earlier.
            clsDbPosReceiptOptions.CopyReceiptOptions(scConnection, stTransaction, "Sale Receipt", "Sale Receipt 2")
        End If

        ' "Serial Receipt" follows the same pattern as "Sale Receipt 2": its own existence check,
        ' a fresh sort order, the same XSLT and options copied from "Sale Receipt".
        If Not clsDbPosReceipts.DoesSaleReceiptTemplateExist(scConnection, stTransaction, "Serial Receipt") Then
            intSaleReceiptSortOrder = clsDbPosReceipts.GetNextReceiptSortOrder(scConnection, stTransaction)
            clsDbPosReceipts.Insert(scConnection, stTransaction, "Serial Receipt", intSaleReceiptSortOrder, strSaleReceiptXslt)
            clsDbPosReceiptOptions.CopyReceiptOptions(scConnection, stTransaction, "Sale Receipt", "Serial Receipt")
        End If
    End Sub

    ''' <summary>
    ''' This is where RALBETO data migrations go; it currently performs none.
    ''' </summary>
    Private Shared Sub PerformDataUpgradeRALBETO(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lstChangeLog As List(Of String), ByVal vOldVersion As Version, ByVal vNewVersion As Version)
    End Sub
End Class
