' Writes rows of the ProductRetailSpecial table, where a record is identified by product code plus
' company ID, through parameterized INSERT and UPDATE statements. The insert runs on a connection
' and transaction supplied by the caller. Some Update overloads open their own connection from
' Connection.PcsConnectionString; others run on an open connection the caller supplies, with no
' transaction attached. Values come either from a clsDrProductRetailSpecial row, read through the
' class's FieldName constants, or from typed arguments whose Nothing values are mapped to DBNull;
' one overload builds its SET list from caller-supplied parameters. Every method wraps failures
' other than thread aborts in an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductRetailSpecial

    ''' <summary>
    ''' Inserts one row with all thirteen columns, including both key columns, taken from drRow. It
    ''' runs on the caller's connection inside the caller's transaction, so the connection must
    ''' already be open and stTransaction must belong to it. Commit, rollback and closing the
    ''' connection are left to the caller. A row the table rejects, for example through a key or
    ''' constraint violation, surfaces as an ApplicationException.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal drRow As clsDbProductRetailSpecial.clsDrProductRetailSpecial _
    )
        Try
            ' The column list and the VALUES list are positional: each column pairs with the
            ' placeholder in the same place. Adding or removing a column means editing both lists
            ' and the Parameters block below together.
            Const strCommand As String = "INSERT INTO [ProductRetailSpecial] " & _
                "([fldProductCode], [fldProductRetailSpecialCompanyID], " & _
                "[fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], " & _
                "[fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], " & _
                "[fldProductRetailSpecialActive], [fldProductRetailSpecialCost], " & _
                "[ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], " & _
                "[ProductRetailSpecialCost], [ProductRetailSpecialModified]" & _
                ") VALUES (" & _
                "@fldProductCode, @fldProductRetailSpecialCompanyID, " & _
                "@fldProductRetailSpecialStartDate, @fldProductRetailSpecialEndDate, " & _
                "@fldProductRetailSpecialPrice, @fldProductRetailSpecialDateDependent, " & _
                "@fldProductRetailSpecialActive, @fldProductRetailSpecialCost, " & _
                "@ProductRetailNormalPrice, @ProductRetailNormalCost, @ProductRetailSpecialPrice, " & _
                "@ProductRetailSpecialCost, @ProductRetailSpecialModified" & _
            ")"

            ' Passing stTransaction here is what enlists the insert in the caller's transaction;
            ' SqlClient refuses to run a command without it on a connection that has a pending
            ' local transaction.
            Using cmdToExecute As New SqlCommand(strCommand, scConnection, stTransaction)
                ' Gives the statement thirty seconds; a timeout raises an exception that the
                ' general handler below wraps like any other failure.
                cmdToExecute.CommandTimeout = 30

                With cmdToExecute.Parameters
                    ' Each value is read through the row's indexer by the class's field-name
                    ' constants and sent without conversion. The row must therefore already hold a
                    ' value of a matching type, or DBNull for an empty column; Nothing is not
                    ' mapped to DBNull here, and SqlClient treats a parameter whose Value is
                    ' Nothing as not supplied.
                    .Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    .Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductRetailSpecialCompanyID)
                    .Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime).Value = drRow(FieldNamefldProductRetailSpecialStartDate)
                    .Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime).Value = drRow(FieldNamefldProductRetailSpecialEndDate)
                    ' The special price and special cost go as Money, which keeps four decimal
                    ' places. The four Product* amounts below go as Decimal with no precision or
                    ' scale set, so SqlClient infers those from each value.
                    .Add("@fldProductRetailSpecialPrice", SqlDbType.Money).Value = drRow(FieldNamefldProductRetailSpecialPrice)
                    .Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit).Value = drRow(FieldNamefldProductRetailSpecialDateDependent)
                    .Add("@fldProductRetailSpecialActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductRetailSpecialActive)
                    .Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = drRow(FieldNamefldProductRetailSpecialCost)
                    .Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailNormalPrice)
                    .Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailNormalCost)
                    .Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailSpecialPrice)
                    .Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailSpecialCost)
                    .Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = drRow(FieldNameProductRetailSpecialModified)
                End With

                ' The affected-row count is discarded.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Catch order matters: this handler comes first, so a thread abort is rethrown
            ' unchanged instead of being wrapped by the general handler.
            Throw

        Catch ex As Exception
            ' Other failures, including SqlException and timeouts, become an ApplicationException
            ' whose message starts with the Insert prefix and then the original message. The
            ' original exception is kept as InnerException, so SQL error details stay reachable.
            Throw New ApplicationException _
                ("clsDbProductRetailSpecial.Insert: " & _
                "Error inserting record to table ""ProductRetailSpecial"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites every non-key column of the record identified by product code and company ID. It
    ''' opens and closes its own connection, so it cannot take part in a caller's transaction.
    ''' Nullable arguments may be Nothing to store NULL; the dates, the special price and the two
    ''' flags are always sent. If no row matches both keys, the statement changes nothing and no
    ''' error is raised.
    ''' </summary>
    Friend Shared Sub Update( _
    ByVal strfldProductCode As String, _
    ByVal lngfldProductRetailSpecialCompanyID As Long, _
    ByVal dtfldProductRetailSpecialStartDate As Date, _
    ByVal dtfldProductRetailSpecialEndDate As Date, _
    ByVal decfldProductRetailSpecialPrice As Decimal, _
    ByVal blnfldProductRetailSpecialDateDependent As Boolean, _
    ByVal blnfldProductRetailSpecialActive As Boolean, _
    ByVal decfldProductRetailSpecialCost As Nullable(Of Decimal), _
    ByVal decProductRetailNormalPrice As Nullable(Of Decimal), _
    ByVal decProductRetailNormalCost As Nullable(Of Decimal), _
    ByVal decProductRetailSpecialPrice As Nullable(Of Decimal), _
    ByVal decProductRetailSpecialCost As Nullable(Of Decimal), _
    ByVal dtProductRetailSpecialModified As Nullable(Of Date) _
)

        Try
            ' Both key columns appear only in the WHERE clause, so this statement never changes a
            ' record's product code or company ID. The same column list is repeated in all four
            ' full-row Update overloads, so a column change must be made in each of them.
            Const strCommand As String = "UPDATE [ProductRetailSpecial] SET " & _
                "[fldProductRetailSpecialStartDate] = @fldProductRetailSpecialStartDate, " & _
                "[fldProductRetailSpecialEndDate] = @fldProductRetailSpecialEndDate, " & _
                "[fldProductRetailSpecialPrice] = @fldProductRetailSpecialPrice, " & _
                "[fldProductRetailSpecialDateDependent] = @fldProductRetailSpecialDateDependent, " & _
                "[fldProductRetailSpecialActive] = @fldProductRetailSpecialActive, " & _
                "[fldProductRetailSpecialCost] = @fldProductRetailSpecialCost, " & _
                "[ProductRetailNormalPrice] = @ProductRetailNormalPrice, " & _
                "[ProductRetailNormalCost] = @ProductRetailNormalCost, " & _
                "[ProductRetailSpecialPrice] = @ProductRetailSpecialPrice, " & _
                "[ProductRetailSpecialCost] = @ProductRetailSpecialCost, " & _
                "[ProductRetailSpecialModified] = @ProductRetailSpecialModified " & _
                "WHERE [fldProductCode] = @fldProductCode " & _
                "AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"
            ' The connection string is read from Connection.PcsConnectionString on every call. The
            ' Using block disposes the connection even when Open or the command fails.
            Using cnPCS As New SqlConnection(Connection.PcsConnectionString)
                ' Open sits inside the Try, so an unreachable server or a bad connection string is
                ' also reported as an update error.
                cnPCS.Open()
                Using cmdUpdate As New SqlCommand(strCommand, cnPCS)
                    cmdUpdate.CommandTimeout = 30

                    With cmdUpdate.Parameters
                        ' SqlClient binds parameters by name, so their order here does not matter;
                        ' only the names must match the placeholders in strCommand.
                        .Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                        .Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailSpecialCompanyID
                        .Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime).Value = dtfldProductRetailSpecialStartDate
                        .Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime).Value = dtfldProductRetailSpecialEndDate
                        .Add("@fldProductRetailSpecialPrice", SqlDbType.Money).Value = decfldProductRetailSpecialPrice
                        .Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit).Value = blnfldProductRetailSpecialDateDependent
                        .Add("@fldProductRetailSpecialActive", SqlDbType.Bit).Value = blnfldProductRetailSpecialActive
                        ' For a Nullable argument, Is Nothing is true when it holds no value. That
                        ' case must be sent as DBNull.Value, because a Value of Nothing counts as
                        ' not supplied and the query would fail. With a value such as 12.5, the
                        ' Nullable is boxed as a plain Decimal 12.5.
                        If decfldProductRetailSpecialCost Is Nothing Then
                            .Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = DBNull.Value
                        Else
                            .Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = decfldProductRetailSpecialCost
                        End If
                        If decProductRetailNormalPrice Is Nothing Then
                            .Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = decProductRetailNormalPrice
                        End If
                        If decProductRetailNormalCost Is Nothing Then
                            .Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = decProductRetailNormalCost
                        End If
                        If decProductRetailSpecialPrice Is Nothing Then
                            .Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = decProductRetailSpecialPrice
                        End If
                        If decProductRetailSpecialCost Is Nothing Then
                            .Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = decProductRetailSpecialCost
                        End If
                        ' The modified date follows the same pattern: Nothing stores NULL;
                        ' otherwise the date is sent as DateTime.
                        If dtProductRetailSpecialModified Is Nothing Then
                            .Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = DBNull.Value
                        Else
                            .Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = dtProductRetailSpecialModified
                        End If
                    End With

                    ' The row count is not checked.
                    cmdUpdate.ExecuteNonQuery()
                End Using
                cnPCS.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Every Update overload uses this same message prefix, so the text alone does not show
            ' which overload failed; the wrapper's stack trace does.
            Throw New ApplicationException _
                ("clsDbProductRetailSpecial.Update: " & _
                "Error updating record in table ""ProductRetailSpecial"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same statement and the same own-connection behaviour as the typed overload above.
    ''' Every value, including both keys, is read from drRow, and the key values in drRow select the
    ''' record to change.
    ''' </summary>
    Friend Shared Sub Update( _
    ByVal drRow As clsDrProductRetailSpecial _
)

        Try
            Const strCommand As String = "UPDATE [ProductRetailSpecial] SET " & _
                "[fldProductRetailSpecialStartDate] = @fldProductRetailSpecialStartDate, " & _
                "[fldProductRetailSpecialEndDate] = @fldProductRetailSpecialEndDate, " & _
                "[fldProductRetailSpecialPrice] = @fldProductRetailSpecialPrice, " & _
                "[fldProductRetailSpecialDateDependent] = @fldProductRetailSpecialDateDependent, " & _
                "[fldProductRetailSpecialActive] = @fldProductRetailSpecialActive, " & _
                "[fldProductRetailSpecialCost] = @fldProductRetailSpecialCost, " & _
                "[ProductRetailNormalPrice] = @ProductRetailNormalPrice, " & _
                "[ProductRetailNormalCost] = @ProductRetailNormalCost, " & _
                "[ProductRetailSpecialPrice] = @ProductRetailSpecialPrice, " & _
                "[ProductRetailSpecialCost] = @ProductRetailSpecialCost, " & _
                "[ProductRetailSpecialModified] = @ProductRetailSpecialModified " & _
                "WHERE [fldProductCode] = @fldProductCode " & _
                "AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"
            Using cnPCS As New SqlConnection(Connection.PcsConnectionString)
                cnPCS.Open()
                Using cmdUpdate As New SqlCommand(strCommand, cnPCS)
                    cmdUpdate.CommandTimeout = 30

                    With cmdUpdate.Parameters
                        ' Values are passed as the row holds them, with no Nothing-to-DBNull
                        ' mapping, unlike the typed overload above.
                        .Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                        .Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductRetailSpecialCompanyID)
                        .Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime).Value = drRow(FieldNamefldProductRetailSpecialStartDate)
                        .Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime).Value = drRow(FieldNamefldProductRetailSpecialEndDate)
                        .Add("@fldProductRetailSpecialPrice", SqlDbType.Money).Value = drRow(FieldNamefldProductRetailSpecialPrice)
                        .Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit).Value = drRow(FieldNamefldProductRetailSpecialDateDependent)
                        .Add("@fldProductRetailSpecialActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductRetailSpecialActive)
                        .Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = drRow(FieldNamefldProductRetailSpecialCost)
                        .Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailNormalPrice)
                        .Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailNormalCost)
                        .Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailSpecialPrice)
                        .Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailSpecialCost)
                        .Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = drRow(FieldNameProductRetailSpecialModified)
                    End With

                    cmdUpdate.ExecuteNonQuery()
                End Using
                cnPCS.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbProductRetailSpecial.Update: " & _
                "Error updating record in table ""ProductRetailSpecial"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates only the columns named by aspParams on the record identified by the two keys, using
    ''' its own connection. Each parameter name, minus its leading '@', becomes the column name.
    ''' Callers therefore choose both the columns and their values by how they name and fill each
    ''' SqlParameter.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal strfldProductCode As String, _
        ByVal lngfldProductRetailSpecialCompanyID As Long, _
        ByVal ParamArray aspParams() As SqlParameter _
    )

        Try
            ' Each parameter turns into one SET item. For example, a parameter named
            ' @fldProductRetailSpecialActive gives the item [fldProductRetailSpecialActive] =
            ' @fldProductRetailSpecialActive, and two parameters are joined with a comma.
            Dim strColumns As New List(Of String)
            For Each spCurrent As SqlParameter In aspParams
                ' A name without '@' is rejected before any connection is opened. The
                ' ApplicationException thrown here is caught by the general handler below and
                ' wrapped again, so its text ends up after the Update prefix.
                If spCurrent.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName)
                Else
                    ' TrimStart removes every leading '@', so a name such as @@x yields the column
                    ' [x] while the placeholder keeps @@x.
                    strColumns.Add _
                        ("[" & spCurrent.ParameterName.TrimStart(New Char() {"@"c}) & _
                        "] = " & spCurrent.ParameterName)
                End If
            Next
            ' With an empty aspParams the SET list is empty and the statement is not valid SQL.
            ' The call then fails at ExecuteNonQuery and surfaces as an ApplicationException.
            Dim strCommand As String = "UPDATE [ProductRetailSpecial] SET " & _
                System.String.Join(", ", strColumns.ToArray()) & " WHERE " & _
                "[fldProductCode] = @fldProductCode AND " & _
                "[fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"
            Using cnPCS As New SqlConnection(Connection.PcsConnectionString)
                cnPCS.Open()
                Using cmdUpdate As New SqlCommand(strCommand, cnPCS)
                    cmdUpdate.CommandTimeout = 30

                    With cmdUpdate.Parameters
                        ' The keys are bound here, separately from aspParams, so aspParams should
                        ' carry only the columns to change. A second parameter with a key's name
                        ' would declare that variable twice, and the command would fail.
                        .Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                        .Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailSpecialCompanyID
                        ' The caller's SqlParameter objects are added as they are. The caller must
                        ' set their SqlDbType, size and Value, including DBNull.Value to store
                        ' NULL.
                        .AddRange(aspParams)
                    End With

                    cmdUpdate.ExecuteNonQuery()
                End Using
                cnPCS.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbProductRetailSpecial.Update: " & _
                "Error updating record in table ""ProductRetailSpecial"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Performs the same full-row update as the first typed overload, but on a connection the
    ''' caller supplies and keeps owning. That connection must already be open and is not closed
    ''' here. No transaction is attached to the command, so this overload cannot be used while the
    ''' connection has a pending local transaction.
    ''' </summary>
    Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal strfldProductCode As String, _
    ByVal lngfldProductRetailSpecialCompanyID As Long, _
    ByVal dtfldProductRetailSpecialStartDate As Date, _
    ByVal dtfldProductRetailSpecialEndDate As Date, _
    ByVal decfldProductRetailSpecialPrice As Decimal, _
    ByVal blnfldProductRetailSpecialDateDependent As Boolean, _
    ByVal blnfldProductRetailSpecialActive As Boolean, _
    ByVal decfldProductRetailSpecialCost As Nullable(Of Decimal), _
    ByVal decProductRetailNormalPrice As Nullable(Of Decimal), _
    ByVal decProductRetailNormalCost As Nullable(Of Decimal), _
    ByVal decProductRetailSpecialPrice As Nullable(Of Decimal), _
    ByVal decProductRetailSpecialCost As Nullable(Of Decimal), _
    ByVal dtProductRetailSpecialModified As Nullable(Of Date) _
)

        Try
            Const strCommand As String = "UPDATE [ProductRetailSpecial] SET " & _
                "[fldProductRetailSpecialStartDate] = @fldProductRetailSpecialStartDate, " & _
                "[fldProductRetailSpecialEndDate] = @fldProductRetailSpecialEndDate, " & _
                "[fldProductRetailSpecialPrice] = @fldProductRetailSpecialPrice, " & _
                "[fldProductRetailSpecialDateDependent] = @fldProductRetailSpecialDateDependent, " & _
                "[fldProductRetailSpecialActive] = @fldProductRetailSpecialActive, " & _
                "[fldProductRetailSpecialCost] = @fldProductRetailSpecialCost, " & _
                "[ProductRetailNormalPrice] = @ProductRetailNormalPrice, " & _
                "[ProductRetailNormalCost] = @ProductRetailNormalCost, " & _
                "[ProductRetailSpecialPrice] = @ProductRetailSpecialPrice, " & _
                "[ProductRetailSpecialCost] = @ProductRetailSpecialCost, " & _
                "[ProductRetailSpecialModified] = @ProductRetailSpecialModified " & _
                "WHERE [fldProductCode] = @fldProductCode " & _
                "AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"
            Using cmdUpdate As New SqlCommand(strCommand, scConnection)
                cmdUpdate.CommandTimeout = 30

                With cmdUpdate.Parameters
                    .Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    .Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailSpecialCompanyID
                    .Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime).Value = dtfldProductRetailSpecialStartDate
                    .Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime).Value = dtfldProductRetailSpecialEndDate
                    .Add("@fldProductRetailSpecialPrice", SqlDbType.Money).Value = decfldProductRetailSpecialPrice
                    .Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit).Value = blnfldProductRetailSpecialDateDependent
                    .Add("@fldProductRetailSpecialActive", SqlDbType.Bit).Value = blnfldProductRetailSpecialActive
                    ' Nothing values become DBNull exactly as in the own-connection overload.
                    If decfldProductRetailSpecialCost Is Nothing Then
                        .Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = DBNull.Value
                    Else
                        .Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = decfldProductRetailSpecialCost
                    End If
                    If decProductRetailNormalPrice Is Nothing Then
                        .Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = decProductRetailNormalPrice
                    End If
                    If decProductRetailNormalCost Is Nothing Then
                        .Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = decProductRetailNormalCost
                    End If
                    If decProductRetailSpecialPrice Is Nothing Then
                        .Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = decProductRetailSpecialPrice
                    End If
                    If decProductRetailSpecialCost Is Nothing Then
                        .Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        .Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = decProductRetailSpecialCost
                    End If
                    If dtProductRetailSpecialModified Is Nothing Then
                        .Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        .Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = dtProductRetailSpecialModified
                    End If
                End With

                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbProductRetailSpecial.Update: " & _
                "Error updating record in table ""ProductRetailSpecial"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Performs the row-based update on the caller's open connection, with the same ownership and
    ''' no-transaction rules as the typed overload above. Values and both keys come from drRow as
    ''' they are stored.
    ''' </summary>
    Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal drRow As clsDrProductRetailSpecial _
)
        Try
            Const strCommand As String = "UPDATE [ProductRetailSpecial] SET " & _
                "[fldProductRetailSpecialStartDate] = @fldProductRetailSpecialStartDate, " & _
                "[fldProductRetailSpecialEndDate] = @fldProductRetailSpecialEndDate, " & _
                "[fldProductRetailSpecialPrice] = @fldProductRetailSpecialPrice, " & _
                "[fldProductRetailSpecialDateDependent] = @fldProductRetailSpecialDateDependent, " & _
                "[fldProductRetailSpecialActive] = @fldProductRetailSpecialActive, " & _
                "[fldProductRetailSpecialCost] = @fldProductRetailSpecialCost, " & _
                "[ProductRetailNormalPrice] = @ProductRetailNormalPrice, " & _
                "[ProductRetailNormalCost] = @ProductRetailNormalCost, " & _
                "[ProductRetailSpecialPrice] = @ProductRetailSpecialPrice, " & _
                "[ProductRetailSpecialCost] = @ProductRetailSpecialCost, " & _
                "[ProductRetailSpecialModified] = @ProductRetailSpecialModified " & _
                "WHERE [fldProductCode] = @fldProductCode " & _
                "AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"
            Using cmdUpdate As New SqlCommand(strCommand, scConnection)
                cmdUpdate.CommandTimeout = 30

                With cmdUpdate.Parameters
                    .Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    .Add("@fldProductRetailSpecialCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductRetailSpecialCompanyID)
                    .Add("@fldProductRetailSpecialStartDate", SqlDbType.DateTime).Value = drRow(FieldNamefldProductRetailSpecialStartDate)
                    .Add("@fldProductRetailSpecialEndDate", SqlDbType.DateTime).Value = drRow(FieldNamefldProductRetailSpecialEndDate)
                    .Add("@fldProductRetailSpecialPrice", SqlDbType.Money).Value = drRow(FieldNamefldProductRetailSpecialPrice)
                    .Add("@fldProductRetailSpecialDateDependent", SqlDbType.Bit).Value = drRow(FieldNamefldProductRetailSpecialDateDependent)
                    .Add("@fldProductRetailSpecialActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductRetailSpecialActive)
                    .Add("@fldProductRetailSpecialCost", SqlDbType.Money).Value = drRow(FieldNamefldProductRetailSpecialCost)
                    .Add("@ProductRetailNormalPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailNormalPrice)
                    .Add("@ProductRetailNormalCost", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailNormalCost)
                    .Add("@ProductRetailSpecialPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailSpecialPrice)
                    .Add("@ProductRetailSpecialCost", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailSpecialCost)
                    .Add("@ProductRetailSpecialModified", SqlDbType.DateTime).Value = drRow(FieldNameProductRetailSpecialModified)
                End With

                ' Only the command is disposed, so if execution throws, the caller's connection
                ' stays open for the caller to handle.
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException _
                ("clsDbProductRetailSpecial.Update: " & _
                "Error updating record in table ""ProductRetailSpecial"": " & _
                ex.Message, ex)
        End Try
    End Sub

End Class
