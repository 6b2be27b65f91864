' Reads and updates rows of the PosPaymentsTransaction table in SQL Server through parameterized
' commands. The three Update overloads run on a connection and transaction supplied by the caller,
' so their change commits or rolls back with the caller's other work; each targets rows matching a
' TransactionGuid. The select methods open their own connection from
' modGlobals.Connection.PcsConnectionString, fill a clsDtPosPaymentsTransaction through a
' SqlDataAdapter, and return either the first row or the whole table. The ParamArray overloads
' derive column names from parameter names, so each name must be a column name prefixed with '@'.
' Failures are rethrown as an ApplicationException naming the method and table, except
' ThreadAbortException, which passes through unchanged.
Imports System
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosPaymentsTransaction

#Region "Constants"

#End Region

#Region "Update Methods"

    ''' <summary>
    ''' Overwrites every non-key column of the row whose TransactionGuid matches, using values
    ''' passed one by one. TransactionSaleID, TransactionPaymentID and TransactionAmount are
    ''' non-nullable here, so they are always written. Each nullable or string argument that is
    ''' Nothing is stored as SQL NULL rather than left unchanged, so callers must pass the current
    ''' value of any column they want to keep.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal guidTransactionGuid As Guid, _
                             ByVal lngTransactionSaleID As Long, _
                             ByVal lngTransactionPaymentID As Long, _
                             ByVal decTransactionAmount As Decimal, _
                             ByVal decTransactionAmount2 As Decimal?, _
                             ByVal strTransactonReceipt As String, _
                             ByVal strTransactionRef As String, _
                             ByVal strTransactionAuthNo As String, _
                             ByVal dtTransactionTimestamp As Date?, _
                             ByVal blnTransactionReversed As Boolean?, _
                             ByVal blnTransactionReversal As Boolean?, _
                             ByVal guidTransactionReversalOf As Guid?, _
                             ByVal decTransactionAmountRounded As Decimal?)

        Try
            Dim strSQL As String = _
                    "UPDATE [PosPaymentsTransaction] " & _
                    "SET [TransactionSaleID] = @TransactionSaleID" & _
                    ", [TransactionPaymentID] = @TransactionPaymentID" & _
                    ", [TransactionAmount] = @TransactionAmount" & _
                    ", [TransactionAmount2] = @TransactionAmount2" & _
                    ", [TransactonReceipt] = @TransactonReceipt" & _
                    ", [TransactionRef] = @TransactionRef" & _
                    ", [TransactionAuthNo] = @TransactionAuthNo" & _
                    ", [TransactionTimestamp] = @TransactionTimestamp" & _
                    ", [TransactionReversed] = @TransactionReversed" & _
                    ", [TransactionReversal] = @TransactionReversal" & _
                    ", [TransactionReversalOf] = @TransactionReversalOf" & _
                    ", [TransactionAmountRounded] = @TransactionAmountRounded" & _
                    " WHERE [TransactionGuid] = @TransactionGuid"

            ' The command joins the caller's transaction, so the connection must already be open
            ' and stTransaction must belong to it. ADO.NET refuses to execute a command whose
            ' transaction does not match the one active on the connection.
            Using cmdDb As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdDb.CommandTimeout = 30

                ' TransactionGuid is only used in the WHERE clause and is never itself changed by
                ' this statement.
                cmdDb.Parameters.Add("@TransactionGuid", SqlDbType.UniqueIdentifier).Value = guidTransactionGuid
                cmdDb.Parameters.Add("@TransactionSaleID", SqlDbType.BigInt).Value = lngTransactionSaleID
                cmdDb.Parameters.Add("@TransactionPaymentID", SqlDbType.BigInt).Value = lngTransactionPaymentID
                cmdDb.Parameters.Add("@TransactionAmount", SqlDbType.Decimal).Value = decTransactionAmount
                ' A Nothing nullable cannot be given to the parameter as-is, so DBNull.Value is
                ' used to write NULL. When a value is present it is boxed as a plain Decimal.
                If decTransactionAmount2 Is Nothing Then
                    cmdDb.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdDb.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = decTransactionAmount2
                End If
                ' Only Nothing becomes NULL; an empty string is stored as an empty string, so ""
                ' and Nothing give different column contents.
                If strTransactonReceipt Is Nothing Then
                    cmdDb.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdDb.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = strTransactonReceipt
                End If
                If strTransactionRef Is Nothing Then
                    cmdDb.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdDb.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = strTransactionRef
                End If
                If strTransactionAuthNo Is Nothing Then
                    cmdDb.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdDb.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = strTransactionAuthNo
                End If
                If dtTransactionTimestamp Is Nothing Then
                    cmdDb.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    cmdDb.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = dtTransactionTimestamp
                End If
                If blnTransactionReversed Is Nothing Then
                    cmdDb.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    cmdDb.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = blnTransactionReversed
                End If
                If blnTransactionReversal Is Nothing Then
                    cmdDb.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    cmdDb.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = blnTransactionReversal
                End If
                If guidTransactionReversalOf Is Nothing Then
                    cmdDb.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = System.DBNull.Value
                Else
                    cmdDb.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = guidTransactionReversalOf
                End If
                If decTransactionAmountRounded Is Nothing Then
                    cmdDb.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdDb.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = decTransactionAmountRounded
                End If

                ' The affected row count is not checked. If no row has this TransactionGuid,
                ' nothing changes and no error is raised.
                cmdDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do nothing (special exception thrown by .Abort method)
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is also appended
            ' so the text alone shows the cause.
            Dim strErr As String = "clsDbPosPaymentsTransaction.Update: Error updating record in table ""PosPaymentsTransaction"": " & ex.Message
            Throw New ApplicationException(strErr, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes every non-key column from a typed row back to the table, matching on the
    ''' TransactionGuid held in that same row. Columns the row holds as DBNull are written as NULL.
    ''' As with the first overload, the row must carry the current value of every column, because
    ''' all of them are overwritten.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                              ByVal stTransaction As SqlTransaction, _
                              ByVal drRow As clsDrPosPaymentsTransaction)

        Try
            Dim strSQL As String = _
                    "UPDATE [PosPaymentsTransaction] " & _
                    "SET [TransactionSaleID] = @TransactionSaleID" & _
                    ", [TransactionPaymentID] = @TransactionPaymentID" & _
                    ", [TransactionAmount] = @TransactionAmount" & _
                    ", [TransactionAmount2] = @TransactionAmount2" & _
                    ", [TransactonReceipt] = @TransactonReceipt" & _
                    ", [TransactionRef] = @TransactionRef" & _
                    ", [TransactionAuthNo] = @TransactionAuthNo" & _
                    ", [TransactionTimestamp] = @TransactionTimestamp" & _
                    ", [TransactionReversed] = @TransactionReversed" & _
                    ", [TransactionReversal] = @TransactionReversal" & _
                    ", [TransactionReversalOf] = @TransactionReversalOf" & _
                    ", [TransactionAmountRounded] = @TransactionAmountRounded" & _
                    " WHERE [TransactionGuid] = @TransactionGuid"

            Using cmdDb As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdDb.CommandTimeout = 30

                ' Each value is read from the row by its FieldName column key and passed through
                ' unchanged. A DataRow already stores missing values as DBNull.Value, so no
                ' Nothing-to-DBNull mapping is needed here, unlike the first overload.
                cmdDb.Parameters.Add("@TransactionGuid", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameTransactionGuid)
                cmdDb.Parameters.Add("@TransactionSaleID", SqlDbType.BigInt).Value = drRow(FieldNameTransactionSaleID)
                cmdDb.Parameters.Add("@TransactionPaymentID", SqlDbType.BigInt).Value = drRow(FieldNameTransactionPaymentID)
                cmdDb.Parameters.Add("@TransactionAmount", SqlDbType.Decimal).Value = drRow(FieldNameTransactionAmount)
                cmdDb.Parameters.Add("@TransactionAmount2", SqlDbType.Decimal).Value = drRow(FieldNameTransactionAmount2)
                cmdDb.Parameters.Add("@TransactonReceipt", SqlDbType.VarChar).Value = drRow(FieldNameTransactonReceipt)
                cmdDb.Parameters.Add("@TransactionRef", SqlDbType.VarChar).Value = drRow(FieldNameTransactionRef)
                cmdDb.Parameters.Add("@TransactionAuthNo", SqlDbType.VarChar).Value = drRow(FieldNameTransactionAuthNo)
                cmdDb.Parameters.Add("@TransactionTimestamp", SqlDbType.DateTime).Value = drRow(FieldNameTransactionTimestamp)
                cmdDb.Parameters.Add("@TransactionReversed", SqlDbType.Bit).Value = drRow(FieldNameTransactionReversed)
                cmdDb.Parameters.Add("@TransactionReversal", SqlDbType.Bit).Value = drRow(FieldNameTransactionReversal)
                cmdDb.Parameters.Add("@TransactionReversalOf", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameTransactionReversalOf)
                cmdDb.Parameters.Add("@TransactionAmountRounded", SqlDbType.Decimal).Value = drRow(FieldNameTransactionAmountRounded)

                cmdDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do nothing (special exception thrown by .Abort method)
            Throw
        Catch ex As Exception
            Dim strErr As String = "clsDbPosPaymentsTransaction.Update: Error updating record in table ""PosPaymentsTransaction"": " & ex.Message
            Throw New ApplicationException(strErr, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates only the columns named by the supplied parameters, on rows matching
    ''' guidTransactionGuid. Each parameter's name without the '@' is the column to set, and its
    ''' Value is the new value, so a caller can change one column without reading the row first.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction, _
                        ByVal guidTransactionGuid As Guid, _
                        ByVal ParamArray aspParams As SqlParameter())

        Dim strSQL As String
        Dim lstFields As New List(Of String)

        Try
            ' Every parameter name is checked before any SQL is built. A name without '@' would
            ' produce a SET clause whose right-hand side does not refer to a parameter.
            For Each spParameter In aspParams
                ' This exception is raised inside the Try, so the generic handler below catches it
                ' and wraps it again; callers see it as the InnerException of an
                ' ApplicationException.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParameter.ParameterName)
                End If
                ' For example, a parameter named "@TransactionRef" becomes "[TransactionRef] =
                ' @TransactionRef". TrimStart removes only leading '@' characters, so the column
                ' name keeps anything after them.
                lstFields.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
            Next
            ' With no parameters the SET list is empty and the statement becomes "SET  WHERE ...".
            ' SQL Server rejects that, and the error comes back wrapped in an
            ' ApplicationException.
            strSQL = _
                    "UPDATE [PosPaymentsTransaction] " & _
                    "SET " & String.Join( _
                        ", ", lstFields.ToArray()) & " WHERE [TransactionGuid] = @TransactionGuid"

            Using cmdDb As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdDb.CommandTimeout = 30
                ' @TransactionGuid is added here, so callers must not also pass a parameter of
                ' that name. A duplicate parameter name would make the command fail.
                cmdDb.Parameters.Add("@TransactionGuid", SqlDbType.UniqueIdentifier).Value = guidTransactionGuid
                ' The caller's SqlParameter objects are attached to this command. A SqlParameter
                ' can belong to only one parameter collection, so the same objects should not be
                ' reused in another call.
                cmdDb.Parameters.AddRange(aspParams)

                cmdDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do nothing (special exception thrown by .Abort method)
            Throw
        Catch ex As Exception
            Dim strErr As String = "clsDbPosPaymentsTransaction.Update: Error updating record in table ""PosPaymentsTransaction"": " & ex.Message
            Throw New ApplicationException(strErr, ex)
        End Try
    End Sub

#End Region

#Region "Select Methods"

    ''' <summary>
    ''' Loads the whole table and returns its first row, or Nothing when the table is empty. There
    ''' is no ORDER BY, so which row comes first is up to the server.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrPosPaymentsTransaction

        Dim drResult As clsDrPosPaymentsTransaction = Nothing

        Try
            Dim strSQL As String = _
                    "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2]" & _
                    ", [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed]" & _
                    ", [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
                    " FROM [PosPaymentsTransaction]"

            Using cnDb As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        Using dtResult As New clsDtPosPaymentsTransaction()
                            daDb.Fill(dtResult)
                            ' The cast requires the filled table to hold
                            ' clsDrPosPaymentsTransaction rows. An InvalidCastException would be
                            ' wrapped like any other failure.
                            If dtResult.Rows.Count > 0 Then
                                drResult = CType(dtResult.Rows(0), clsDrPosPaymentsTransaction)
                            End If
                        End Using
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do nothing (special exception thrown by .Abort method)
            Throw
        Catch ex As Exception
            Dim strErr As String = "clsDbPosPaymentsTransaction.GetDataRow: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message
            Throw New ApplicationException(strErr, ex)
        End Try

        ' drResult stays Nothing when no row was read. Callers must test for Nothing before using
        ' the result.
        Return drResult
    End Function

    ''' <summary>
    ''' Returns the first row whose columns equal every supplied parameter value, combined with AND,
    ''' or Nothing when none match. With no parameters it behaves like the parameterless GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams As SqlParameter()) As clsDrPosPaymentsTransaction

        Dim drResult As clsDrPosPaymentsTransaction = Nothing

        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstFilters As New List(Of String)

            strSQL = _
                    "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2]" & _
                    ", [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed]" & _
                    ", [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
                    " FROM [PosPaymentsTransaction]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParameter.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name. For example, "@TransactionSaleID"
                ' with value 5 and "@TransactionReversed" with value False give "WHERE
                ' [TransactionSaleID] = @TransactionSaleID AND [TransactionReversed] =
                ' @TransactionReversed". A parameter whose Value is DBNull gives "= NULL", which
                ' under standard SQL comparison matches no row.
                lstFilters.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            ' The WHERE clause is added only when there is at least one filter. An empty
            ' ParamArray therefore reads the unfiltered table instead of producing invalid SQL.
            If lstFilters.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstFilters.ToArray(), " AND ")
            End If

            Using cnDb As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    ' The same parameter objects named in the filter text are attached here, so
                    ' each name in the WHERE clause has a matching value.
                    cmdDb.Parameters.AddRange(aspParams)
                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        Using dtResult As New clsDtPosPaymentsTransaction()
                            daDb.Fill(dtResult)
                            If dtResult.Rows.Count > 0 Then
                                drResult = CType(dtResult.Rows(0), clsDrPosPaymentsTransaction)
                            End If
                        End Using
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do nothing (special exception thrown by .Abort method)
            Throw
        Catch ex As Exception
            Dim strErr As String = "clsDbPosPaymentsTransaction.GetDataRow: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message
            Throw New ApplicationException(strErr, ex)
        End Try

        Return drResult
    End Function

    ''' <summary>
    ''' Works like the filtered GetDataRow, except that string-valued parameters are matched with
    ''' LIKE. The caller must include any wildcards in the value; for example, "%123" matches values
    ''' ending in 123, while "123" alone behaves like equality.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams As SqlParameter()) As clsDrPosPaymentsTransaction

        Dim drResult As clsDrPosPaymentsTransaction = Nothing

        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstFilters As New List(Of String)

            strSQL = _
                    "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2]" & _
                    ", [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed]" & _
                    ", [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
                    " FROM [PosPaymentsTransaction]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParameter.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A VarChar parameter whose Value is DBNull therefore falls to the "="
                ' branch.
                If TypeOf spParameter.Value Is String Then
                    lstFilters.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    lstFilters.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            If lstFilters.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstFilters.ToArray(), " AND ")
            End If

            Using cnDb As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    cmdDb.Parameters.AddRange(aspParams)
                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        Using dtResult As New clsDtPosPaymentsTransaction()
                            daDb.Fill(dtResult)
                            If dtResult.Rows.Count > 0 Then
                                drResult = CType(dtResult.Rows(0), clsDrPosPaymentsTransaction)
                            End If
                        End Using
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do nothing (special exception thrown by .Abort method)
            Throw
        Catch ex As Exception
            ' The message names GetDataRow, so errors from this method appear in logs under that
            ' name.
            Dim strErr As String = "clsDbPosPaymentsTransaction.GetDataRow: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message
            Throw New ApplicationException(strErr, ex)
        End Try

        Return drResult
    End Function

    ''' <summary>
    ''' Fetches the row with the given TransactionGuid, or Nothing if there is none. If several rows
    ''' share the GUID, the first one filled is returned.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal guidTransactionGuid As Guid) As clsDrPosPaymentsTransaction

        Dim drResult As clsDrPosPaymentsTransaction = Nothing

        Try
            Dim strSQL As String = _
                    "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2]" & _
                    ", [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed]" & _
                    ", [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
                    " FROM [PosPaymentsTransaction]" & _
                    " WHERE [TransactionGuid] = @TransactionGuid"

            Using cnDb As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET value, and a Guid maps to
                    ' UniqueIdentifier, so no explicit type is needed.
                    cmdDb.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)
                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        Using dtResult As New clsDtPosPaymentsTransaction()
                            daDb.Fill(dtResult)
                            If dtResult.Rows.Count > 0 Then
                                drResult = CType(dtResult.Rows(0), clsDrPosPaymentsTransaction)
                            End If
                        End Using
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do nothing (special exception thrown by .Abort method)
            Throw
        Catch ex As Exception
            Dim strErr As String = "clsDbPosPaymentsTransaction.GetDataRow: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message
            Throw New ApplicationException(strErr, ex)
        End Try

        Return drResult
    End Function

    ''' <summary>
    ''' Returns every row of the table in a new clsDtPosPaymentsTransaction. The table is not
    ''' disposed here, so the caller owns it, and an empty result is an empty table rather than
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtPosPaymentsTransaction

        Dim dtResult As clsDtPosPaymentsTransaction

        Try
            Dim strSQL As String = _
                    "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2]" & _
                    ", [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed]" & _
                    ", [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
                    " FROM [PosPaymentsTransaction]"

            Using cnDb As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        ' The table is created outside any Using block because it is the return
                        ' value. Disposing it here would hand the caller a disposed object.
                        dtResult = New clsDtPosPaymentsTransaction()
                        daDb.Fill(dtResult)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do nothing (special exception thrown by .Abort method)
            Throw
        Catch ex As Exception
            Dim strErr As String = "clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message
            Throw New ApplicationException(strErr, ex)
        End Try

        ' This line is reached only after a successful fill, because every failure path above
        ' rethrows, so dtResult is always assigned when returned.
        Return dtResult
    End Function

    ''' <summary>
    ''' Returns all rows ordered by a caller-supplied ORDER BY list. The list is checked against a
    ''' pattern before being inserted into the SQL text, because it is not passed as a parameter.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtPosPaymentsTransaction

        Dim dtResult As clsDtPosPaymentsTransaction

        Try
            ' The pattern accepts one or more comma-separated word-character names, each
            ' optionally in square brackets and optionally followed by ASC or DESC in any case.
            ' For example, "TransactionTimestamp DESC, [TransactionSaleID]" passes, while anything
            ' containing a semicolon, quote, space inside a name or other punctuation fails. A
            ' Nothing strOrderBy makes Regex.IsMatch throw, and that error is wrapped like the
            ' rest.
            If Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' The accepted text is appended verbatim, so names that pass the pattern but are not
            ' columns fail on the server rather than here.
            Dim strSQL As String = _
                    "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2]" & _
                    ", [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed]" & _
                    ", [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
                    " FROM [PosPaymentsTransaction]" & _
                    " ORDER BY " & strOrderBy

            Using cnDb As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        dtResult = New clsDtPosPaymentsTransaction()
                        daDb.Fill(dtResult)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do nothing (special exception thrown by .Abort method)
            Throw
        Catch ex As Exception
            ' The message names GetDataTable, so sort errors appear in logs under that name.
            Dim strErr As String = "clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message
            Throw New ApplicationException(strErr, ex)
        End Try

        Return dtResult
    End Function

    ''' <summary>
    ''' Returns every row whose columns equal all supplied parameter values, using the same
    ''' name-to-column rule as the filtered GetDataRow. With no parameters it returns the whole
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams As SqlParameter()) As clsDtPosPaymentsTransaction

        Dim dtResult As clsDtPosPaymentsTransaction

        Try
            Dim strSQL As String
            Dim spParameter As SqlParameter
            Dim lstFilters As New List(Of String)

            strSQL = _
                    "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2]" & _
                    ", [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed]" & _
                    ", [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
                    " FROM [PosPaymentsTransaction]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParameter.ParameterName)
                End If
                ' For example, "@TransactionPaymentID" with value 42 yields
                ' "[TransactionPaymentID] = @TransactionPaymentID". Several parameters are joined
                ' with AND, so each one narrows the result further.
                lstFilters.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            If lstFilters.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstFilters.ToArray(), " AND ")
            End If

            Using cnDb As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdDb As New SqlClient.SqlCommand(strSQL, cnDb)
                    cmdDb.CommandTimeout = 30
                    cmdDb.Parameters.AddRange(aspParams)
                    Using daDb As New SqlClient.SqlDataAdapter(cmdDb)
                        ' As in the unfiltered GetDataTable, the filled table is handed to the
                        ' caller undisposed. When no row matches, it comes back empty rather than
                        ' Nothing.
                        dtResult = New clsDtPosPaymentsTransaction()
                        daDb.Fill(dtResult)
                    End Using
                End Using
                cnDb.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do nothing (special exception thrown by .Abort method)
            Throw
        Catch ex As Exception
            Dim strErr As String = "clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message
            Throw New ApplicationException(strErr, ex)
        End Try

        Return dtResult
    End Function

#End Region

End Class
