' Reads and updates rows of the DryGoodsTransaction table through SqlClient, as shared methods of
' a partial class. The updates run on a connection the caller supplies, sometimes inside the
' caller's transaction, and each one targets one row by fldDryGoodTransactionID. The reads open
' their own connection from modGlobals.Connection.PcsConnectionString and fill a
' clsDtDryGoodsTransaction, then return either the whole table or its first row. Several overloads
' build their SET or WHERE lists from SqlParameter names, turning "@col" into "[col] = @col", so
' each parameter must carry a column name with a leading '@'. Every method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException that names
' the method and the table and keeps the original exception as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDryGoodsTransaction

    '================================================================
    ' Update (by PK) - 10
    '================================================================
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldDryGoodTransactionID As Long, _
            ByVal ParamArray aspParams As SqlParameter() _
    )

        Dim strSQL As String
        Dim strParamsSQL As New List(Of String)

        ' The caller owns scConnection: it must already be open, and this method neither opens nor
        ' closes it. No transaction is attached here, so SqlClient refuses to run the command if
        ' the connection has a pending local transaction; callers inside one must use the overload
        ' that takes stTransaction.
        Try

            ' Create SQL
            For Each spParam As SqlParameter In aspParams

                ' This exception is thrown inside the Try, so the general Catch below wraps it
                ' again, and the caller sees the Update prefix followed by this message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' TrimStart strips every leading '@' to get the column name. Example:
                    ' parameters @fldOperatorCode and @fldDryGoodTransactionQty give
                    ' "[fldOperatorCode] = @fldOperatorCode, [fldDryGoodTransactionQty] =
                    ' @fldDryGoodTransactionQty". With no parameters the SET list is empty, the
                    ' statement is not valid SQL, and the server's error comes back wrapped by the
                    ' Catch below.
                    strParamsSQL.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            ' Our SQL
            strSQL = "" & _
                    "UPDATE [DryGoodsTransaction] SET " & String.Join(", ", strParamsSQL.ToArray) & " " & _
                    "WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID" & ""

            ' Do the update
            Using scmdTemp As New SqlCommand(strSQL, scConnection)

                ' Set command timeout (30 seconds)
                scmdTemp.CommandTimeout = 30

                ' Add our paramters
                scmdTemp.Parameters.Add("@fldDryGoodTransactionID", SqlDbType.BigInt).Value = lngfldDryGoodTransactionID
                ' The caller's SqlParameter objects are added unchanged, so their own SqlDbType,
                ' size and value, including DBNull.Value, reach the server exactly as they were
                ' built.
                scmdTemp.Parameters.AddRange(aspParams)

                ' Execute
                scmdTemp.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Let threading exceptions pass through unchanged
            Throw

        Catch ex As Exception

            ' The new message copies ex.Message, and ex is kept as InnerException, so the details
            ' of the original exception can still be reached.
            Throw New ApplicationException("clsDbDryGoodsTransaction.Update: Error updating record in table ""DryGoodsTransaction"": " & ex.Message, ex)

        End Try

    End Sub

    '================================================================
    ' Update (by PK) - 9
    '================================================================
    Friend Shared Sub Update( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal lngfldDryGoodTransactionID As Long, _
                ByVal strfldDryGoodCode As String, _
                ByVal shtfldOperatorCode As Int16, _
                ByVal dtfldDryGoodTransactionDateTime As DateTime, _
                ByVal decfldDryGoodTransactionQty As Decimal, _
                ByVal decfldDryGoodTransactionWeight As Decimal, _
                ByVal blnfldDryGoodTransactionInOut As Boolean, _
                ByVal strfldDryGoodsTransactionOrderNo As String _
        )

        ' Writes every non-key column of one row inside the caller's transaction, using typed
        ' arguments. stTransaction must belong to scConnection, which must be open. If no row has
        ' the given ID, nothing is updated and no error is raised, because the affected-row count
        ' from ExecuteNonQuery is discarded.
        Try

            ' Our SQL
            Dim strSQL As String
            strSQL = "" & _
                    "UPDATE [DryGoodsTransaction] SET " & _
                    "[fldDryGoodCode] = @fldDryGoodCode, " & _
                    "[fldOperatorCode] = @fldOperatorCode, " & _
                    "[fldDryGoodTransactionDateTime] = @fldDryGoodTransactionDateTime, " & _
                    "[fldDryGoodTransactionQty] = @fldDryGoodTransactionQty, " & _
                    "[fldDryGoodTransactionWeight] = @fldDryGoodTransactionWeight, " & _
                    "[fldDryGoodTransactionInOut] = @fldDryGoodTransactionInOut, " & _
                    "[fldDryGoodsTransactionOrderNo] = @fldDryGoodsTransactionOrderNo " & _
                    "WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID" & ""

            ' Do the update
            Using scmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout (30 seconds)
                scmdTemp.CommandTimeout = 30

                ' Add our paramters
                scmdTemp.Parameters.Add("@fldDryGoodTransactionID", SqlDbType.BigInt).Value = lngfldDryGoodTransactionID
                ' Each SqlDbType follows its column: BigInt for the ID, SmallInt for the operator
                ' code, Money for quantity and weight, and Bit for the in/out flag. The code
                ' string is passed as given, with no Nothing check, unlike the order number below.
                scmdTemp.Parameters.Add("@fldDryGoodCode", SqlDbType.VarChar).Value = strfldDryGoodCode
                scmdTemp.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                scmdTemp.Parameters.Add("@fldDryGoodTransactionDateTime", SqlDbType.DateTime).Value = dtfldDryGoodTransactionDateTime
                scmdTemp.Parameters.Add("@fldDryGoodTransactionQty", SqlDbType.Money).Value = decfldDryGoodTransactionQty
                scmdTemp.Parameters.Add("@fldDryGoodTransactionWeight", SqlDbType.Money).Value = decfldDryGoodTransactionWeight
                scmdTemp.Parameters.Add("@fldDryGoodTransactionInOut", SqlDbType.Bit).Value = blnfldDryGoodTransactionInOut
                ' Nothing is turned into DBNull.Value so that a missing order number is stored as
                ' SQL NULL. An empty string is still sent as an empty string.
                If strfldDryGoodsTransactionOrderNo Is Nothing Then
                    scmdTemp.Parameters.Add("@fldDryGoodsTransactionOrderNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scmdTemp.Parameters.Add("@fldDryGoodsTransactionOrderNo", SqlDbType.VarChar).Value = strfldDryGoodsTransactionOrderNo
                End If

                ' Execute
                scmdTemp.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Let threading exceptions pass through unchanged
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDryGoodsTransaction.Update: Error updating record in table ""DryGoodsTransaction"": " & ex.Message, ex)

        End Try

    End Sub

    '================================================================
    ' Update (by PK) - 9.5
    '================================================================
    Friend Shared Sub Update( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal drRow As clsDrDryGoodsTransaction _
        )

        ' Runs the same statement as the typed overload, but every value comes from drRow. The
        ' row's own fldDryGoodTransactionID therefore decides which record is overwritten.
        Try

            ' Our SQL
            Dim strSQL As String
            strSQL = "" & _
                    "UPDATE [DryGoodsTransaction] SET " & _
                    "[fldDryGoodCode] = @fldDryGoodCode, " & _
                    "[fldOperatorCode] = @fldOperatorCode, " & _
                    "[fldDryGoodTransactionDateTime] = @fldDryGoodTransactionDateTime, " & _
                    "[fldDryGoodTransactionQty] = @fldDryGoodTransactionQty, " & _
                    "[fldDryGoodTransactionWeight] = @fldDryGoodTransactionWeight, " & _
                    "[fldDryGoodTransactionInOut] = @fldDryGoodTransactionInOut, " & _
                    "[fldDryGoodsTransactionOrderNo] = @fldDryGoodsTransactionOrderNo " & _
                    "WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID" & ""

            ' Do the update
            Using scmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout (30 seconds)
                scmdTemp.CommandTimeout = 30

                ' Add our paramters
                scmdTemp.Parameters.Add("@fldDryGoodTransactionID", SqlDbType.BigInt).Value = drRow(FieldNamefldDryGoodTransactionID)
                ' Values are read through the FieldName constants and passed on untouched. A
                ' DBNull in any column of drRow is written as SQL NULL, so no Nothing check is
                ' needed here.
                scmdTemp.Parameters.Add("@fldDryGoodCode", SqlDbType.VarChar).Value = drRow(FieldNamefldDryGoodCode)
                scmdTemp.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                scmdTemp.Parameters.Add("@fldDryGoodTransactionDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldDryGoodTransactionDateTime)
                scmdTemp.Parameters.Add("@fldDryGoodTransactionQty", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodTransactionQty)
                scmdTemp.Parameters.Add("@fldDryGoodTransactionWeight", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodTransactionWeight)
                scmdTemp.Parameters.Add("@fldDryGoodTransactionInOut", SqlDbType.Bit).Value = drRow(FieldNamefldDryGoodTransactionInOut)
                scmdTemp.Parameters.Add("@fldDryGoodsTransactionOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldDryGoodsTransactionOrderNo)

                ' Execute
                scmdTemp.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Let threading exceptions pass through unchanged
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDryGoodsTransaction.Update: Error updating record in table ""DryGoodsTransaction"": " & ex.Message, ex)

        End Try

    End Sub

    '================================================================
    ' Update (by PK) - 10.5
    '================================================================
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldDryGoodTransactionID As Long, _
            ByVal ParamArray aspParams As SqlParameter() _
    )

        ' Builds its SQL exactly like the first ParamArray overload. The one difference is that
        ' the command joins stTransaction, so this change commits or rolls back together with the
        ' caller's other work on that transaction.
        Dim strSQL As String
        Dim strParamsSQL As New List(Of String)

        Try

            ' Create SQL
            For Each spParam As SqlParameter In aspParams

                ' As in the overload without a transaction, this exception is thrown inside the
                ' Try and is wrapped again by the general Catch.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' One "[column] = @column" fragment is added per parameter, in the order the
                    ' parameters were passed.
                    strParamsSQL.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            ' Our SQL
            strSQL = "" & _
                    "UPDATE [DryGoodsTransaction] SET " & String.Join(", ", strParamsSQL.ToArray) & " " & _
                    "WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID" & ""

            ' Do the update
            Using scmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout (30 seconds)
                scmdTemp.CommandTimeout = 30

                ' Add our paramters
                scmdTemp.Parameters.Add("@fldDryGoodTransactionID", SqlDbType.BigInt).Value = lngfldDryGoodTransactionID
                ' Only the key parameter is typed here, as BigInt. The SET parameters keep
                ' whatever types and sizes the caller gave them.
                scmdTemp.Parameters.AddRange(aspParams)

                ' Execute
                scmdTemp.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Let threading exceptions pass through unchanged
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDryGoodsTransaction.Update: Error updating record in table ""DryGoodsTransaction"": " & ex.Message, ex)

        End Try

    End Sub

    '================================================================
    ' GetDataRow - 23 - basic
    '================================================================
    Friend Shared Function GetDataRow( _
                ) As clsDrDryGoodsTransaction

        ' Stays Nothing when the query returns no rows, which is how callers find out the table is
        ' empty.
        GetDataRow = Nothing

        ' Selects the whole table with no WHERE and no ORDER BY. The returned row is whichever one
        ' comes first in the result, and every row is read into memory before all but that one are
        ' dropped.
        Try

            ' Our SQL
            Dim strSQL As String

            ' Normal GetDataRow query
            strSQL = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], " & _
                    "[fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], " & _
                    "[fldDryGoodsTransactionOrderNo] " & _
                    "FROM [DryGoodsTransaction]"

            ' Get one record
            Using scnTemp As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open
                scnTemp.Open()

                ' Create command
                Using scmdTemp As New SqlCommand(strSQL, scnTemp)

                    ' Set command timeout (30 seconds)
                    scmdTemp.CommandTimeout = 30

                    ' Get data
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)

                        ' Rows.Item(0) is returned as clsDrDryGoodsTransaction, which is why the
                        ' filled table is the typed clsDtDryGoodsTransaction and not a plain
                        ' DataTable.
                        Using dtTemp As New clsDtDryGoodsTransaction

                            ' Fill table
                            sdaTemp.Fill(dtTemp)

                            ' Found?
                            If dtTemp.Rows.Count > 0 Then
                                ' Only the first row is kept; any further rows are dropped without
                                ' a warning.
                                GetDataRow = dtTemp.Rows.Item(0)
                            End If

                        End Using

                    End Using

                End Using

                ' Close
                scnTemp.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Let threading exceptions pass through unchanged
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataRow: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    '================================================================
    ' GetDataRow - 24 - Overload 2 (by multiple parameter)
    '================================================================
    Friend Shared Function GetDataRow( _
                ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDrDryGoodsTransaction

        ' Returns the first row whose columns equal every given parameter value. With no
        ' parameters no WHERE clause is added, and the method behaves like the basic overload.
        GetDataRow = Nothing

        Try

            ' Our SQL
            Dim strSQL As String

            ' Normal GetDataRow query
            strSQL = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], " & _
                    "[fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], " & _
                    "[fldDryGoodsTransactionOrderNo] " & _
                    "FROM [DryGoodsTransaction]"

            ' Create our WHERE clause
            Dim strWhereSQL As New List(Of String)
            ' Each parameter becomes an equality test, and the tests are joined with AND. Example:
            ' @fldDryGoodCode = "X1" and @fldOperatorCode = 7 give "WHERE [fldDryGoodCode] =
            ' @fldDryGoodCode AND [fldOperatorCode] = @fldOperatorCode".
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim, unlike the TrimStart used in the Update overloads, removes '@' from
                    ' both ends of the name before it is bracketed as the column.
                    strWhereSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next
            ' The WHERE keyword is added only when there is at least one condition, so an empty
            ' parameter list still gives a valid SELECT.
            If strWhereSQL.Count > 0 Then
                ' Join here is the Visual Basic runtime function, and it puts " AND " between the
                ' conditions.
                strSQL &= " WHERE " & Join(strWhereSQL.ToArray, " AND ")
            End If

            ' Get one record
            Using scnTemp As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open
                scnTemp.Open()

                ' Create command
                Using scmdTemp As New SqlCommand(strSQL, scnTemp)

                    ' Set command timeout (30 seconds)
                    scmdTemp.CommandTimeout = 30

                    ' Add our paramters
                    scmdTemp.Parameters.AddRange(aspParams)

                    ' Get data
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)

                        Using dtTemp As New clsDtDryGoodsTransaction

                            ' Fill table
                            sdaTemp.Fill(dtTemp)

                            ' Found?
                            If dtTemp.Rows.Count > 0 Then
                                ' Only the first match is returned. The query has no ORDER BY, so
                                ' the server decides which of several matches comes first.
                                GetDataRow = dtTemp.Rows.Item(0)
                            End If

                        End Using

                    End Using

                End Using

                ' Close
                scnTemp.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Let threading exceptions pass through unchanged
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataRow: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    '================================================================
    ' GetDataRowLike - 23.5 - basic (by multiple parameter)
    '================================================================
    Friend Shared Function GetDataRowLike( _
                ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDrDryGoodsTransaction

        ' Works like the multi-parameter GetDataRow, except that string values are matched with
        ' LIKE. Callers therefore put wildcards such as % or _ into the value itself.
        GetDataRowLike = Nothing

        Try

            ' Our SQL
            Dim strSQL As String

            ' Normal GetDataRow query
            strSQL = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], " & _
                    "[fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], " & _
                    "[fldDryGoodsTransactionOrderNo] " & _
                    "FROM [DryGoodsTransaction]"

            ' Create our WHERE clause
            Dim strWhereSQL As New List(Of String)
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The choice depends on the runtime type of Value, not on SqlDbType. A
                    ' parameter typed VarChar but holding DBNull.Value still gets '=', and so does
                    ' any number or date.
                    If TypeOf spParam.Value Is String Then
                        ' Example: @fldDryGoodsTransactionOrderNo with Value "PO%" becomes
                        ' "[fldDryGoodsTransactionOrderNo] LIKE @fldDryGoodsTransactionOrderNo"
                        ' and matches order numbers that start with PO. A string without wildcards
                        ' acts much like an equality test.
                        strWhereSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Values that are not strings keep the plain equality test that the other
                        ' filtered reads use.
                        strWhereSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If

            Next
            If strWhereSQL.Count > 0 Then
                ' The conditions are joined with AND, so a row must satisfy every LIKE and every
                ' equality test to be returned.
                strSQL &= " WHERE " & Join(strWhereSQL.ToArray, " AND ")
            End If

            ' Get one record
            Using scnTemp As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open
                scnTemp.Open()

                ' Create command
                Using scmdTemp As New SqlCommand(strSQL, scnTemp)

                    ' Set command timeout (30 seconds)
                    scmdTemp.CommandTimeout = 30

                    ' Add our paramters
                    scmdTemp.Parameters.AddRange(aspParams)

                    ' Get data
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)

                        Using dtTemp As New clsDtDryGoodsTransaction

                            ' Fill table
                            sdaTemp.Fill(dtTemp)

                            ' Found?
                            If dtTemp.Rows.Count > 0 Then
                                GetDataRowLike = dtTemp.Rows.Item(0)
                            End If

                        End Using

                    End Using

                End Using

                ' Close
                scnTemp.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Let threading exceptions pass through unchanged
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataRow: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    '================================================================
    ' GetDataRow - 25 - Overload 3 (by PK)
    '================================================================
    Friend Shared Function GetDataRow( _
                ByVal lngfldDryGoodTransactionID As Long _
        ) As clsDrDryGoodsTransaction

        ' Looks up one record by its primary key. Nothing means that no row has that ID.
        GetDataRow = Nothing

        ' AddWithValue infers the parameter type from the Long argument, which maps to bigint.
        ' This matches the explicit BigInt used for the key in the Update overloads.
        Try

            ' Our SQL
            Dim strSQL As String

            ' Default query
            strSQL = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], " & _
                    "[fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], " & _
                    "[fldDryGoodsTransactionOrderNo] " & _
                    "FROM [DryGoodsTransaction] " & _
                    "WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

            ' Get one record
            Using scnTemp As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open
                scnTemp.Open()

                ' Create command
                Using scmdTemp As New SqlCommand(strSQL, scnTemp)

                    ' Set command timeout (30 seconds)
                    scmdTemp.CommandTimeout = 30

                    ' Add our paramters
                    scmdTemp.Parameters.AddWithValue("@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

                    ' Get data
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)

                        Using dtTemp As New clsDtDryGoodsTransaction

                            ' Fill table
                            sdaTemp.Fill(dtTemp)

                            ' Found?
                            If dtTemp.Rows.Count > 0 Then
                                GetDataRow = dtTemp.Rows.Item(0)
                            End If

                        End Using

                    End Using

                End Using

                ' Close
                scnTemp.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Let threading exceptions pass through unchanged
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataRow: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)

        End Try

    End Function


    '================================================================
    ' GetDataTable - 12 - overrload 1 (unsorted)
    '================================================================
    Friend Shared Function GetDataTable() As clsDtDryGoodsTransaction

        ' Returns every row of the table in the order the server sends them. Unlike the GetDataRow
        ' variants, it does not return Nothing on success: an empty result comes back as a table
        ' with zero rows.
        Try

            ' Our SQL
            Dim strSQL As String
            ' The same eight-column list is used by every read method here, so
            ' clsDtDryGoodsTransaction always receives the same layout.
            strSQL = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], " & _
                    "[fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], " & _
                    "[fldDryGoodsTransactionOrderNo] " & _
                    "FROM [DryGoodsTransaction]"

            ' Get data
            Using scnTemp As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open
                scnTemp.Open()

                ' Create command
                Using scmdTemp As New SqlCommand(strSQL, scnTemp)

                    ' Set command timeout (30 seconds)
                    scmdTemp.CommandTimeout = 30

                    ' Get data
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)

                        ' Fill table
                        GetDataTable = New clsDtDryGoodsTransaction
                        ' The return value is created just before Fill, so the table being filled
                        ' is the very object the caller receives.
                        sdaTemp.Fill(GetDataTable)

                    End Using

                End Using

                ' Close
                scnTemp.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Let threading exceptions pass through unchanged
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    '================================================================
    ' GetDataTable - 13 - Overload 1 (sorted)
    '================================================================
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String _
    ) As clsDtDryGoodsTransaction

        ' The order string is checked before any SQL is built. A rejected string throws here and
        ' is wrapped again by the general Catch, which adds the GetDataTable prefix.
        Try

            ' Only column lists may be used for sorting
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' The pattern allows only column names, each with an optional ASC or DESC.
                ' "fldDryGoodTransactionDateTime DESC, [fldDryGoodCode]" passes, while quotes,
                ' semicolons, dashes or parentheses are rejected.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Our SQL
            Dim strSQL As String
            ' Nothing skips the check and an empty string passes it.
            strSQL = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], " & _
                    "[fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], " & _
                    "[fldDryGoodsTransactionOrderNo] " & _
                    "FROM [DryGoodsTransaction] " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)

            ' Get data
            Using scnTemp As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open
                scnTemp.Open()

                ' Create command
                Using scmdTemp As New SqlCommand(strSQL, scnTemp)

                    ' Set command timeout (30 seconds)
                    scmdTemp.CommandTimeout = 30

                    ' Get data
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)

                        ' Fill table
                        GetDataTableSort = New clsDtDryGoodsTransaction
                        ' The rows arrive in the order produced by the ORDER BY, and the table
                        ' keeps that order.
                        sdaTemp.Fill(GetDataTableSort)

                    End Using

                End Using

                ' Close
                scnTemp.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Let threading exceptions pass through unchanged
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    '================================================================
    ' GetDataTable - 14 - overload 2 (by multiple parameter)
    '================================================================
    Friend Shared Function GetDataTable( _
                ByVal ParamArray aspParams() As SqlParameter _
        ) As clsDtDryGoodsTransaction

        ' Filters with the same equality WHERE as the multi-parameter GetDataRow but returns every
        ' match. With no parameters it returns all rows.
        Try

            ' Our SQL
            Dim strSQL As String
            strSQL = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], " & _
                    "[fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], " & _
                    "[fldDryGoodsTransactionOrderNo] " & _
                    "FROM [DryGoodsTransaction]"

            ' Create our WHERE clause
            Dim strWhereSQL As New List(Of String)
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Each column name comes from the parameter name with '@' trimmed from both
                    ' ends, and the parameter itself supplies the value.
                    strWhereSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next
            If strWhereSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhereSQL.ToArray, " AND ")
            End If

            ' Get data
            Using scnTemp As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open
                scnTemp.Open()

                ' Create command
                Using scmdTemp As New SqlCommand(strSQL, scnTemp)

                    ' Set command timeout (30 seconds)
                    scmdTemp.CommandTimeout = 30

                    ' Add our paramters
                    scmdTemp.Parameters.AddRange(aspParams)

                    ' Get data
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)

                        ' Fill table
                        GetDataTable = New clsDtDryGoodsTransaction
                        sdaTemp.Fill(GetDataTable)

                    End Using

                End Using

                ' Close
                scnTemp.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Let threading exceptions pass through unchanged
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    '================================================================
    ' GetDataTable - 15-  Overload 3 (sorted by multiple parameter)
    '================================================================
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDtDryGoodsTransaction

        ' Combines the equality filter with a checked ORDER BY. The WHERE list is built first, so
        ' a parameter without '@' is reported before the order string is examined.
        Try

            ' Our SQL
            Dim strSQL As String
            strSQL = "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], " & _
                    "[fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], " & _
                    "[fldDryGoodsTransactionOrderNo] " & _
                    "FROM [DryGoodsTransaction]"

            ' Create our WHERE clause
            Dim strWhereSQL As New List(Of String)
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    strWhereSQL.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next
            ' Example: strOrderBy "fldDryGoodCode" with parameter @fldOperatorCode gives "... FROM
            ' [DryGoodsTransaction] WHERE [fldOperatorCode] = @fldOperatorCode ORDER BY " followed
            ' by whatever OrderByTerm returns for "fldDryGoodCode".
            If strWhereSQL.Count > 0 Then
                strSQL &= " WHERE " & Join(strWhereSQL.ToArray, " AND ")
            End If

            ' Only column lists may be used for sorting
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' A Nothing order string bypasses this check, as in the single-argument sort, and
                ' is passed on to OrderByTerm as it is.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Add ORDER BY
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Get data
            Using scnTemp As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open
                scnTemp.Open()

                ' Create command
                Using scmdTemp As New SqlCommand(strSQL, scnTemp)

                    ' Set command timeout (30 seconds)
                    scmdTemp.CommandTimeout = 30

                    ' Add our paramters
                    scmdTemp.Parameters.AddRange(aspParams)

                    ' Get data
                    Using sdaTemp As New SqlDataAdapter(scmdTemp)

                        ' Fill table
                        GetDataTableSort = New clsDtDryGoodsTransaction
                        ' Parameters were added to the command before the adapter runs it, so Fill
                        ' sends the filter values along with the built SQL.
                        sdaTemp.Fill(GetDataTableSort)

                    End Using

                End Using

                ' Close
                scnTemp.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Let threading exceptions pass through unchanged
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbDryGoodsTransaction.GetDataTable: Error retrieving data from table ""DryGoodsTransaction"": " & ex.Message, ex)

        End Try

    End Function


End Class
