' Inserts and updates rows of the DryGoodsTransaction table in SQL Server. Most methods take their
' values either as separate arguments or from a clsDrDryGoodsTransaction row, read by the class's
' FieldName constants. All four insert methods run on a connection and transaction the caller
' supplies, so several writes can be committed or rolled back together; the insert variants
' without an ID let the server make the key and read it back with SELECT @@Identity on that same
' transaction. The update methods either open their own connection from
' modGlobals.Connection.PcsConnectionString and commit on their own, or run on a caller's
' connection without a transaction. Every method rethrows ThreadAbortException unchanged and wraps
' any other failure in an ApplicationException that names the table and keeps the original as
' inner exception.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial NotInheritable Class clsDbDryGoodsTransaction

    ''' <summary>
    ''' Inserts one transaction with a server-generated key and returns that key. Both commands run
    ''' on the caller's connection and transaction, which must already be open and begun. Nothing is
    ''' committed here, so the row and its key only become permanent when the caller commits. A
    ''' Nothing order number is stored as NULL, and every other argument is sent as given.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection _
                    , ByVal stTransaction As SqlTransaction _
                    , ByVal strfldDryGoodCode As String _
                    , ByVal shtfldOperatorCode As Short _
                    , ByVal dtfldDryGoodTransactionDateTime As Date _
                    , ByVal decfldDryGoodTransactionQty As Decimal _
                    , ByVal decfldDryGoodTransactionWeight As Decimal _
                    , ByVal blnfldDryGoodTransactionInOut As Boolean _
                    , ByVal strfldDryGoodsTransactionOrderNo As String _
                    ) As Long

        ' The key column is left out of the column list so that the server assigns it; the
        ' insert-with-key variants below list it explicitly.
        Const strSQL As String _
     = "INSERT INTO [DryGoodsTransaction] " _
     & "([fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo]) " _
     & "VALUES (@fldDryGoodCode, @fldOperatorCode, @fldDryGoodTransactionDateTime, @fldDryGoodTransactionQty, @fldDryGoodTransactionWeight, @fldDryGoodTransactionInOut, @fldDryGoodsTransactionOrderNo)"

        Try

            ' The command is bound to the caller's transaction, which SqlCommand requires when its
            ' connection has a transaction under way.
            Using cmdToExecute As SqlCommand = _
                   New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds, the same limit every command in this class uses; a statement
                ' that runs longer fails with a SqlException that the catch below wraps.
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodCode", SqlDbType.VarChar).Value _
                     = strfldDryGoodCode

                cmdToExecute.Parameters.Add _
                    ("@fldOperatorCode", SqlDbType.SmallInt).Value _
                     = shtfldOperatorCode

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionDateTime", SqlDbType.DateTime).Value _
                     = dtfldDryGoodTransactionDateTime

                ' Quantity and weight go to the server as money, which holds four decimal places,
                ' so finer fractions in the Decimal arguments are not kept.
                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionQty", SqlDbType.Money).Value _
                     = decfldDryGoodTransactionQty

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionWeight", SqlDbType.Money).Value _
                     = decfldDryGoodTransactionWeight

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionInOut", SqlDbType.Bit).Value _
                     = blnfldDryGoodTransactionInOut

                ' Only the order number is checked for Nothing, because it is the one argument
                ' turned into DBNull; callers pass Nothing to store NULL in that column.
                If strfldDryGoodsTransactionOrderNo Is Nothing Then
                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodsTransactionOrderNo", SqlDbType.VarChar).Value _
                         = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodsTransactionOrderNo", SqlDbType.VarChar).Value _
                         = strfldDryGoodsTransactionOrderNo
                End If
                ' The row count is not read; a constraint or conversion failure surfaces here as a
                ' SqlException.
                cmdToExecute.ExecuteNonQuery()
            End Using

            ' Retrieve the auto-generated key from SQL Server.
            Using cmdIdentity As SqlCommand = _
                New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdIdentity.CommandTimeout = 30
                ' @@Identity gives the last identity value created on this session, so it must run
                ' on the same connection and transaction, straight after the insert. CLng turns
                ' the returned numeric value into a Long. If the session has no identity value,
                ' the scalar is DBNull, the conversion throws, and the failure is wrapped like any
                ' other.
                Insert = CLng(cmdIdentity.ExecuteScalar)
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it is, ahead of the general catch, so a thread
            ' abort is not reported as a database error.
            Throw
        Catch ex As Exception
            ' Any other failure, including a SqlException from either command, becomes an
            ' ApplicationException whose message adds the method and table to the original text,
            ' which is kept as InnerException.
            Throw New ApplicationException("clsDbDryGoodsTransaction.Insert: " _
             & "Error inserting record to table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Inserts one transaction whose key the caller chooses, handling arguments the same way as the
    ''' Function overload above but reading nothing back. If the table rejects the key, for example
    ''' as a duplicate, the error reaches the caller wrapped in an ApplicationException. The work
    ''' stays inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection _
                    , ByVal stTransaction As SqlTransaction _
                    , ByVal lngfldDryGoodTransactionID As Long _
                    , ByVal strfldDryGoodCode As String _
                    , ByVal shtfldOperatorCode As Short _
                    , ByVal dtfldDryGoodTransactionDateTime As Date _
                    , ByVal decfldDryGoodTransactionQty As Decimal _
                    , ByVal decfldDryGoodTransactionWeight As Decimal _
                    , ByVal blnfldDryGoodTransactionInOut As Boolean _
                    , ByVal strfldDryGoodsTransactionOrderNo As String _
                    )

        Const strSQL As String _
     = "INSERT INTO [DryGoodsTransaction] " _
     & "([fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo]) " _
     & "VALUES (@fldDryGoodTransactionID, @fldDryGoodCode, @fldOperatorCode, @fldDryGoodTransactionDateTime, @fldDryGoodTransactionQty, @fldDryGoodTransactionWeight, @fldDryGoodTransactionInOut, @fldDryGoodsTransactionOrderNo)"

        Try
            Using cmdToExecute As SqlCommand = _
                   New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' BigInt matches the Long key. This parameter and its column are what set this
                ' overload apart from the auto-key insert.
                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionID", SqlDbType.BigInt).Value _
                     = lngfldDryGoodTransactionID
                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodCode", SqlDbType.VarChar).Value _
                     = strfldDryGoodCode
                cmdToExecute.Parameters.Add _
                    ("@fldOperatorCode", SqlDbType.SmallInt).Value _
                     = shtfldOperatorCode
                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionDateTime", SqlDbType.DateTime).Value _
                     = dtfldDryGoodTransactionDateTime
                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionQty", SqlDbType.Money).Value _
                     = decfldDryGoodTransactionQty
                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionWeight", SqlDbType.Money).Value _
                     = decfldDryGoodTransactionWeight
                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionInOut", SqlDbType.Bit).Value _
                     = blnfldDryGoodTransactionInOut
                ' As in the Function overload, Nothing becomes NULL in the order number column.
                If strfldDryGoodsTransactionOrderNo Is Nothing Then
                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodsTransactionOrderNo", SqlDbType.VarChar).Value _
                         = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodsTransactionOrderNo", SqlDbType.VarChar).Value _
                         = strfldDryGoodsTransactionOrderNo
                End If

                ' The transaction is neither committed nor rolled back here; after a failure the
                ' caller decides what happens to it.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.Insert: " _
             & "Error inserting record to table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts the values held in a clsDrDryGoodsTransaction row and lets the server make the key.
    ''' It then writes that key back into the row's ID field so the caller's row matches the stored
    ''' record. Each value is read by its FieldName constant and passed as the row holds it, so
    ''' there is no Nothing check: whatever the row stores for the order number is sent unchanged.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection _
                    , ByVal stTransaction As SqlTransaction _
                    , ByVal drRow As clsDbDryGoodsTransaction.clsDrDryGoodsTransaction _
                    )

        Const strSQL As String _
     = "INSERT INTO [DryGoodsTransaction] " _
     & "([fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo]) " _
     & "VALUES (@fldDryGoodCode, @fldOperatorCode, @fldDryGoodTransactionDateTime, @fldDryGoodTransactionQty, @fldDryGoodTransactionWeight, @fldDryGoodTransactionInOut, @fldDryGoodsTransactionOrderNo)"

        Try
            Using cmdToExecute As SqlCommand = _
                   New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                ' Each value comes out of the row untyped and is assigned as it is. The declared
                ' SqlDbType decides how it is sent, so a value of the wrong kind fails at
                ' ExecuteNonQuery.
                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodCode", SqlDbType.VarChar).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodCode)

                cmdToExecute.Parameters.Add _
                    ("@fldOperatorCode", SqlDbType.SmallInt).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldOperatorCode)

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionDateTime", SqlDbType.DateTime).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionDateTime)

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionQty", SqlDbType.Money).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionQty)

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionWeight", SqlDbType.Money).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionWeight)

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionInOut", SqlDbType.Bit).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionInOut)

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodsTransactionOrderNo", SqlDbType.VarChar).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodsTransactionOrderNo)

                ' Runs inside the caller's transaction; nothing is committed until the caller
                ' commits.
                cmdToExecute.ExecuteNonQuery()
            End Using

            ' Retrieve the auto-generated key from SQL Server.
            Using cmdIdentity As SqlCommand = _
                New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                cmdIdentity.CommandTimeout = 30
                ' Unlike the Function overload, the scalar is stored in the row without CLng, and
                ' any conversion to the ID column's type is left to the row. If the insert
                ' succeeds but this step throws, the row keeps its earlier ID value while the
                ' inserted record stays pending in the transaction.
                drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionID) = cmdIdentity.ExecuteScalar
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.InsertAutoKeys: " _
             & "Error inserting record to table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a row's values together with its ID field, for callers that already hold the key.
    ''' Nothing is read back, so the row is not changed. The insert belongs to the caller's
    ''' transaction and is kept or undone with it.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection _
                , ByVal stTransaction As SqlTransaction _
                , ByVal drRow As clsDbDryGoodsTransaction.clsDrDryGoodsTransaction _
                )

        Const strSQL As String _
     = "INSERT INTO [DryGoodsTransaction] " _
     & "([fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo]) " _
     & "VALUES (@fldDryGoodTransactionID, @fldDryGoodCode, @fldOperatorCode, @fldDryGoodTransactionDateTime, @fldDryGoodTransactionQty, @fldDryGoodTransactionWeight, @fldDryGoodTransactionInOut, @fldDryGoodsTransactionOrderNo)"

        Try

            Using cmdToExecute As SqlCommand = _
                   New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                ' The key is taken from the row, so it must already be set; the server receives
                ' this value instead of generating one.
                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionID", SqlDbType.BigInt).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionID)

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodCode", SqlDbType.VarChar).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodCode)

                cmdToExecute.Parameters.Add _
                    ("@fldOperatorCode", SqlDbType.SmallInt).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldOperatorCode)

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionDateTime", SqlDbType.DateTime).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionDateTime)

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionQty", SqlDbType.Money).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionQty)

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionWeight", SqlDbType.Money).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionWeight)

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionInOut", SqlDbType.Bit).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionInOut)

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodsTransactionOrderNo", SqlDbType.VarChar).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodsTransactionOrderNo)

                ' As with the other inserts, a failure leaves the caller's transaction open for
                ' the caller to roll back or continue.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.Insert: " _
             & "Error inserting record to table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites every non-key column of the transaction whose ID matches, using the argument
    ''' values. It opens and closes its own connection and uses no transaction, so the change is
    ''' committed at once and no caller transaction can roll it back. If no row has that ID, nothing
    ''' changes and no error is raised, because the affected-row count is not checked.
    ''' </summary>
    Friend Shared Sub Update _
                    ( _
                        ByVal lngfldDryGoodTransactionID As Long _
                    ,   ByVal strfldDryGoodCode As String _
                    ,   ByVal shtfldOperatorCode As Short _
                    ,   ByVal dtfldDryGoodTransactionDateTime As Date _
                    ,   ByVal decfldDryGoodTransactionQty As Decimal _
                    ,   ByVal decfldDryGoodTransactionWeight As Decimal _
                    ,   ByVal blnfldDryGoodTransactionInOut As Boolean _
                    ,   ByVal strfldDryGoodsTransactionOrderNo As String _
                    )

        ' All seven data columns are always set, so a caller changing one field must still pass
        ' the current values of the others.
        Const strSQL As String _
        = "UPDATE [DryGoodsTransaction] SET " _
        & "[fldDryGoodCode] = @fldDryGoodCode, " _
        & "[fldOperatorCode] = @fldOperatorCode, " _
        & "[fldDryGoodTransactionDateTime] = @fldDryGoodTransactionDateTime, " _
        & "[fldDryGoodTransactionQty] = @fldDryGoodTransactionQty, " _
        & "[fldDryGoodTransactionWeight] = @fldDryGoodTransactionWeight, " _
        & "[fldDryGoodTransactionInOut] = @fldDryGoodTransactionInOut, " _
        & "[fldDryGoodsTransactionOrderNo] = @fldDryGoodsTransactionOrderNo " _
        & "WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

        Try
            ' A new connection is opened for each call. The Using blocks dispose the command and
            ' the connection even when ExecuteNonQuery throws.
            Using scConnection As SqlConnection _
                    = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand _
                        = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' The ID only feeds the WHERE clause and is never in the SET list, so the key
                    ' itself cannot change through this method.
                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodTransactionID", SqlDbType.BigInt).Value _
                         = lngfldDryGoodTransactionID

                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodCode", SqlDbType.VarChar).Value _
                         = strfldDryGoodCode

                    cmdToExecute.Parameters.Add _
                        ("@fldOperatorCode", SqlDbType.SmallInt).Value _
                         = shtfldOperatorCode

                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodTransactionDateTime", SqlDbType.DateTime).Value _
                         = dtfldDryGoodTransactionDateTime

                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodTransactionQty", SqlDbType.Money).Value _
                         = decfldDryGoodTransactionQty

                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodTransactionWeight", SqlDbType.Money).Value _
                         = decfldDryGoodTransactionWeight

                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodTransactionInOut", SqlDbType.Bit).Value _
                         = blnfldDryGoodTransactionInOut


                    ' Nothing clears the order number to NULL, while an empty string is stored as
                    ' an empty string.
                    If strfldDryGoodsTransactionOrderNo Is Nothing Then
                        cmdToExecute.Parameters.Add _
                            ("@fldDryGoodsTransactionOrderNo", SqlDbType.VarChar).Value _
                             = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add _
                            ("@fldDryGoodsTransactionOrderNo", SqlDbType.VarChar).Value _
                             = strfldDryGoodsTransactionOrderNo
                    End If

                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.Update: " _
             & "Error updating record in table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Performs the same full-column update as the overload above, on its own connection and
    ''' outside any transaction. Here every value, including the ID used in the WHERE clause, is
    ''' read from the row by its FieldName constant.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDbDryGoodsTransaction.clsDrDryGoodsTransaction)
        Const strSQL As String _
        = "UPDATE [DryGoodsTransaction] SET " _
        & "[fldDryGoodCode] = @fldDryGoodCode, " _
        & "[fldOperatorCode] = @fldOperatorCode, " _
        & "[fldDryGoodTransactionDateTime] = @fldDryGoodTransactionDateTime, " _
        & "[fldDryGoodTransactionQty] = @fldDryGoodTransactionQty, " _
        & "[fldDryGoodTransactionWeight] = @fldDryGoodTransactionWeight, " _
        & "[fldDryGoodTransactionInOut] = @fldDryGoodTransactionInOut, " _
        & "[fldDryGoodsTransactionOrderNo] = @fldDryGoodsTransactionOrderNo " _
        & "WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

        Try
            Using scConnection As SqlConnection _
                    = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand _
                        = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' The row's ID field chooses which record changes. If that field has been
                    ' altered in the row, a different record, or none, is updated.
                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodTransactionID", SqlDbType.BigInt).Value _
                         = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionID)

                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodCode", SqlDbType.VarChar).Value _
                         = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodCode)

                    cmdToExecute.Parameters.Add _
                        ("@fldOperatorCode", SqlDbType.SmallInt).Value _
                         = drRow(clsDbDryGoodsTransaction.FieldNamefldOperatorCode)

                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodTransactionDateTime", SqlDbType.DateTime).Value _
                         = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionDateTime)

                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodTransactionQty", SqlDbType.Money).Value _
                         = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionQty)

                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodTransactionWeight", SqlDbType.Money).Value _
                         = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionWeight)

                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodTransactionInOut", SqlDbType.Bit).Value _
                         = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionInOut)

                    ' The order number is passed as the row holds it, with no Nothing check,
                    ' unlike the argument overloads.
                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodsTransactionOrderNo", SqlDbType.VarChar).Value _
                         = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodsTransactionOrderNo)


                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.Update: " _
             & "Error updating record in table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Updates only the columns named by the given parameters, for the transaction with this ID, on
    ''' its own connection without a transaction. Each parameter name, without its leading @, is
    ''' used directly as a column name, so the names must match the columns exactly. The parameters'
    ''' own types and values are sent unchanged.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldDryGoodTransactionID As Long, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim strUpdates As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                ' This check throws inside the Try, so the caller gets it wrapped a second time by
                ' the catch below, with the Update prefix added.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                     ("Parameter name missing leading '@'. Parameter: " _
                     & spParam.ParameterName)
                End If
                ' For example, a parameter named @fldDryGoodTransactionQty yields the clause
                ' [fldDryGoodTransactionQty] = @fldDryGoodTransactionQty. TrimStart removes every
                ' leading @ character, not just the first.
                strUpdates.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) _
                 & "] = " & spParam.ParameterName)
            Next

            ' Clauses are joined with commas in parameter order. With no parameters the SET list
            ' is empty, the statement is invalid, and the SqlException from ExecuteNonQuery is
            ' wrapped like any other failure.
            strSQL = "UPDATE [DryGoodsTransaction] SET " _
             & String.Join(", ", strUpdates.ToArray) _
             & " WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

            Using cn As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.CommandTimeout = 30
                    ' The key parameter is added by the method itself, always as BigInt, so
                    ' callers pass only the columns to change.
                    cmd.Parameters.Add _
                        ("@fldDryGoodTransactionID", SqlDbType.BigInt).Value _
                         = lngfldDryGoodTransactionID
                    ' The caller's own SqlParameter objects are added to this command. ADO.NET
                    ' lets a parameter belong to only one command's collection at a time, so the
                    ' same objects cannot sit in another command while this one holds them.
                    cmd.Parameters.AddRange(aspParams)

                    cmd.ExecuteNonQuery()
                End Using
                cn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.Update: " _
             & "Error updating record in table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Performs the full-column update on a connection the caller supplies, which must already be
    ''' open and is left open afterwards. No transaction is given to the command, so if the
    ''' connection has a local transaction under way, ADO.NET refuses to execute and that error is
    ''' wrapped. Otherwise the change is committed on its own.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection _
                    , ByVal lngfldDryGoodTransactionID As Long _
                    , ByVal strfldDryGoodCode As String _
                    , ByVal shtfldOperatorCode As Short _
                    , ByVal dtfldDryGoodTransactionDateTime As Date _
                    , ByVal decfldDryGoodTransactionQty As Decimal _
                    , ByVal decfldDryGoodTransactionWeight As Decimal _
                    , ByVal blnfldDryGoodTransactionInOut As Boolean _
                    , ByVal strfldDryGoodsTransactionOrderNo As String _
                    )

        Const strSQL As String _
     = "UPDATE [DryGoodsTransaction] SET " _
     & "[fldDryGoodCode] = @fldDryGoodCode, " _
     & "[fldOperatorCode] = @fldOperatorCode, " _
     & "[fldDryGoodTransactionDateTime] = @fldDryGoodTransactionDateTime, " _
     & "[fldDryGoodTransactionQty] = @fldDryGoodTransactionQty, " _
     & "[fldDryGoodTransactionWeight] = @fldDryGoodTransactionWeight, " _
     & "[fldDryGoodTransactionInOut] = @fldDryGoodTransactionInOut, " _
     & "[fldDryGoodsTransactionOrderNo] = @fldDryGoodsTransactionOrderNo " _
     & "WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

        Try
            Using cmdToExecute As SqlCommand = _
                  New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionID", SqlDbType.BigInt).Value _
                     = lngfldDryGoodTransactionID

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodCode", SqlDbType.VarChar).Value _
                     = strfldDryGoodCode

                cmdToExecute.Parameters.Add _
                    ("@fldOperatorCode", SqlDbType.SmallInt).Value _
                     = shtfldOperatorCode

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionDateTime", SqlDbType.DateTime).Value _
                     = dtfldDryGoodTransactionDateTime

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionQty", SqlDbType.Money).Value _
                     = decfldDryGoodTransactionQty

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionWeight", SqlDbType.Money).Value _
                     = decfldDryGoodTransactionWeight

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionInOut", SqlDbType.Bit).Value _
                     = blnfldDryGoodTransactionInOut

                ' Nothing becomes NULL in the order number column; every other argument is sent as
                ' given.
                If strfldDryGoodsTransactionOrderNo Is Nothing Then
                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodsTransactionOrderNo", SqlDbType.VarChar).Value _
                         = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add _
                        ("@fldDryGoodsTransactionOrderNo", SqlDbType.VarChar).Value _
                         = strfldDryGoodsTransactionOrderNo
                End If

                ' No row-count check is made, so an ID with no matching record updates nothing and
                ' raises no error.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.Update: " _
             & "Error updating record in table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based form of the caller-connection update. It reads the ID and all seven data columns
    ''' from the row by their FieldName constants, runs on the caller's open connection without a
    ''' transaction, and leaves that connection open.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection _
                            , ByVal drRow As clsDbDryGoodsTransaction.clsDrDryGoodsTransaction _
                            )
        Const strSQL As String _
        = "UPDATE [DryGoodsTransaction] SET " _
        & "[fldDryGoodCode] = @fldDryGoodCode, " _
        & "[fldOperatorCode] = @fldOperatorCode, " _
        & "[fldDryGoodTransactionDateTime] = @fldDryGoodTransactionDateTime, " _
        & "[fldDryGoodTransactionQty] = @fldDryGoodTransactionQty, " _
        & "[fldDryGoodTransactionWeight] = @fldDryGoodTransactionWeight, " _
        & "[fldDryGoodTransactionInOut] = @fldDryGoodTransactionInOut, " _
        & "[fldDryGoodsTransactionOrderNo] = @fldDryGoodsTransactionOrderNo " _
        & "WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

        Try
            Using cmdToExecute As SqlCommand _
                    = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                ' The row's ID value only selects the record and is never written, so the key
                ' cannot be changed through this method.
                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionID", SqlDbType.BigInt).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionID)

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodCode", SqlDbType.VarChar).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodCode)

                cmdToExecute.Parameters.Add _
                    ("@fldOperatorCode", SqlDbType.SmallInt).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldOperatorCode)

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionDateTime", SqlDbType.DateTime).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionDateTime)

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionQty", SqlDbType.Money).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionQty)

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionWeight", SqlDbType.Money).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionWeight)

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodTransactionInOut", SqlDbType.Bit).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodTransactionInOut)

                cmdToExecute.Parameters.Add _
                    ("@fldDryGoodsTransactionOrderNo", SqlDbType.VarChar).Value _
                     = drRow(clsDbDryGoodsTransaction.FieldNamefldDryGoodsTransactionOrderNo)

                ' Failures here, such as a closed connection or a row value that the declared type
                ' cannot take, are wrapped by the catch below.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDryGoodsTransaction.Update: " _
             & "Error updating record in table ""DryGoodsTransaction"": " & ex.Message, ex)
        End Try
    End Sub


End Class
