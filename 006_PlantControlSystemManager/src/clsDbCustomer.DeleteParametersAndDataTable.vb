' Deletes rows from the SQL Server Customer table and filters an in-memory typed Customer table,
' both driven by SqlParameter objects whose names, minus the leading '@', are taken as column
' names. Each delete exists in three forms: one opens its own connection from modGlobals, one runs
' on a caller's open connection, and one also enlists in a caller's transaction. The Param and
' LikeParam builders produce the parameters these methods consume, so a builder's "@fldX" name has
' to match the column it targets. Failures come back as ApplicationException with the original as
' InnerException, except ThreadAbortException, which passes through unwrapped. The nested
' clsDtCustomer is the typed table that the lookups filter and return.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCustomer

    ''' <summary>
    ''' Opens and closes its own connection, so the delete commits on its own and cannot join a
    ''' caller's transaction; use the connection or transaction overloads for that. A key that
    ''' matches no row is not an error: ExecuteNonQuery affects zero rows and its count is
    ''' discarded.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldCustomerID As Int64)

        ' // Implements single row delete-by-PK, e.g.:
        ' // DELETE FROM [<Table>] WHERE [fldCustomerID] = @fldCustomerID
        Try

            ' The key goes in as @fldCustomerID rather than being concatenated into the text, so
            ' the SQL text stays fixed for every key.
            Dim strSQL As String = "DELETE FROM [Customer]" & " WHERE [fldCustomerID] = @fldCustomerID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmCmd As New SqlCommand(strSQL, scConnection)
                    ' Seconds the server may take before SqlClient abandons the command with a
                    ' timeout exception, which the outer catch then wraps.
                    cmCmd.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Int64 argument, which gives
                    ' BigInt, the same type ParamfldCustomerID sets explicitly.
                    cmCmd.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)
                    cmCmd.ExecuteNonQuery()
                End Using
                ' Closing here only returns the connection earlier; disposal at End Using would
                ' close it too, including on the exception path.
                scConnection.Close()
            End Using

        Catch tex As System.Threading.ThreadAbortException
            ' Rethrown as is so a thread abort is not reported as a data error by the general
            ' catch below.
            Throw

        Catch ex As Exception
            ' The table name and method prefix the message, and the original exception is kept as
            ' InnerException for the caller to inspect.
            Throw New ApplicationException("clsDbCustomer.Delete: Error deleting data from table ""Customer"": " & ex.Message, ex)

        End Try

    End Sub

    ' // Deletes rows in [Customer] matching specified parameters.
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        ' Each parameter becomes "[name] = @name" and the terms are joined with AND; for example
        ' ParamfldCustomerCode and ParamfldCustomerActive give DELETE FROM [Customer] WHERE
        ' [fldCustomerCode] = @fldCustomerCode AND [fldCustomerActive] = @fldCustomerActive.
        ' Called with no parameters, no WHERE clause is added and every row in the table is
        ' deleted.
        Try
            Dim strWheres As New List(Of String)
            Dim strSQL As String
            strSQL = "DELETE FROM [Customer]"

            ' // Build up where clause for each parameter passed.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened before the names are checked, so a bad name still
                ' throws inside the Using and the connection is disposed.
                scConnection.Open()
                ' // Ensure all parameter names start with "@".
                For Each spCurrentParam As SqlParameter In aspParams
                    ' The '@' prefix is required because the stripped name becomes the column and
                    ' the full name becomes the placeholder; a name without it throws, and the
                    ' outer catch wraps the error.
                    If Not spCurrentParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                    End If
                    ' Trim removes '@' from both ends of the name, and the brackets let column
                    ' names that clash with SQL keywords through. A parameter holding DBNull
                    ' yields "= NULL", which under default ANSI NULL handling matches no row.
                    strWheres.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
                Next
                If strWheres.Count > 0 Then
                    ' Join is the Visual Basic string join; conditions combine only with AND, so
                    ' there is no way to express OR here.
                    strSQL += " WHERE " + Join(strWheres.ToArray(), " AND ")
                End If

                Using cmCmd As New SqlCommand(strSQL, scConnection)
                    cmCmd.CommandTimeout = 30
                    ' The caller's SqlParameter objects themselves are attached, not copies; an
                    ' instance already held by another command's collection cannot be added again,
                    ' so build fresh ones per call with the Param builders.
                    cmCmd.Parameters.AddRange(aspParams)
                    cmCmd.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch tex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.Delete: Error deleting data from table ""Customer"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Uses the caller's connection as given: it is neither opened nor closed here, so it must
    ''' already be open. No transaction is attached; if the connection has a pending local
    ''' transaction, SqlClient refuses the command, and the transaction overload is needed instead.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldCustomerID As Int64)

        ' // Implements single row delete-by-PK, e.g.:
        ' // DELETE FROM [<Table>] WHERE [fldCustomerID] = @fldCustomerID
        Try

            Dim strSQL As String = "DELETE FROM [Customer]" & " WHERE [fldCustomerID] = @fldCustomerID"
            Using cmCmd As New SqlCommand(strSQL, scConnection)
                cmCmd.CommandTimeout = 30
                cmCmd.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)
                cmCmd.ExecuteNonQuery()
            End Using

        Catch tex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.Delete: Error deleting data from table ""Customer"": " & ex.Message, ex)

        End Try

    End Sub

    ' // Deletes rows in [Customer] matching specified parameters.
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Same WHERE building as the self-connecting ParamArray overload, but on the caller's
        ' connection, which must be open and is left open afterward. An empty parameter list again
        ' deletes all rows.
        Try
            Dim strWheres As New List(Of String)
            Dim strSQL As String
            strSQL = "DELETE FROM [Customer]"

            ' // Build up where clause for each parameter passed.
            ' // Ensure all parameter names start with "@".
            For Each spCurrentParam As SqlParameter In aspParams
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If
                strWheres.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
            Next
            If strWheres.Count > 0 Then
                strSQL += " WHERE " + Join(strWheres.ToArray(), " AND ")
            End If

            ' Command and parameters are released at End Using, while the connection stays with
            ' the caller.
            Using cmCmd As New SqlCommand(strSQL, scConnection)
                cmCmd.CommandTimeout = 30
                cmCmd.Parameters.AddRange(aspParams)
                cmCmd.ExecuteNonQuery()
            End Using

        Catch tex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.Delete: Error deleting data from table ""Customer"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs inside stTransaction, so the delete becomes permanent only when the caller commits and
    ''' is undone on rollback. stTransaction must belong to scConnection, or SqlClient rejects the
    ''' command.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldCustomerID As Int64)

        ' // Implements single row delete-by-PK, e.g.:
        ' // DELETE FROM [<Table>] WHERE [fldCustomerID] = @fldCustomerID
        Try

            Dim strSQL As String = "DELETE FROM [Customer]" & " WHERE [fldCustomerID] = @fldCustomerID"
            Using cmCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCmd.CommandTimeout = 30
                cmCmd.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)
                cmCmd.ExecuteNonQuery()
            End Using

        Catch tex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.Delete: Error deleting data from table ""Customer"": " & ex.Message, ex)

        End Try

    End Sub

    ' // Deletes rows in [Customer] matching specified parameters.
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' Transactional form of the parameter-driven delete: same AND-joined "[name] = @name"
        ' clause, same all-rows result with no parameters, with commit or rollback left to the
        ' caller.
        Try
            Dim strWheres As New List(Of String)
            Dim strSQL As String
            strSQL = "DELETE FROM [Customer]"

            ' // Build up where clause for each parameter passed.
            ' // Ensure all parameter names start with "@".
            For Each spCurrentParam As SqlParameter In aspParams
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If
                strWheres.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
            Next
            If strWheres.Count > 0 Then
                strSQL += " WHERE " + Join(strWheres.ToArray(), " AND ")
            End If

            ' Passing the transaction to the constructor sets cmCmd.Transaction, which SqlClient
            ' requires when the connection has a pending local transaction.
            Using cmCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCmd.CommandTimeout = 30
                cmCmd.Parameters.AddRange(aspParams)
                cmCmd.ExecuteNonQuery()
            End Using

        Catch tex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.Delete: Error deleting data from table ""Customer"": " & ex.Message, ex)

        End Try

    End Sub

    ' // Looks up a single row matching the parameters specified and returns it
    ' // in a typed data row.
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtCustomer, ByVal ParamArray aspParams() As SqlParameter) As clsDrCustomer

        ' Filters an already loaded table in memory with DataTable.Select rather than querying the
        ' server. Select filter expressions take no parameters, so each value is written into the
        ' expression as a literal whose syntax depends on its runtime type.
        Dim strWheres As New List(Of String)
        Dim drRowFound() As clsDrCustomer
        Try
            ' // Build up where clause for each parameter passed.
            ' // Ensure all parameter names start with "@".
            For Each spCurrentParam As SqlParameter In aspParams
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If
                ' String is tested before IsNumeric because IsNumeric also accepts numeric
                ' strings; a code "123" stays quoted and is compared as text, not as a number.
                If TypeOf spCurrentParam.Value Is String Then
                    ' Embedded quotes are doubled for the filter syntax: "O'Neil" becomes
                    ' fldCustomerName = 'O''Neil'. Substring(1) drops only the first character,
                    ' and the column name is left unbracketed, so it must be a plain identifier.
                    strWheres.Add(spCurrentParam.ParameterName.Substring(1) & " = '" & CType(spCurrentParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spCurrentParam.Value Is Boolean Then
                    ' Boolean also precedes IsNumeric, which treats Booleans as numeric.
                    ' Concatenation writes True or False, which the expression parser reads as
                    ' Boolean literals.
                    strWheres.Add(spCurrentParam.ParameterName.Substring(1) & " = " & CBool(CType(spCurrentParam.Value, Boolean)))
                ElseIf TypeOf spCurrentParam.Value Is DateTime Then
                    ' Dates are written between # signs in month/day/year order with seven
                    ' fractional-second digits and invariant-culture separators, so the filter
                    ' parses the same on any machine locale.
                    strWheres.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spCurrentParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spCurrentParam.Value))
                ElseIf IsNumeric(spCurrentParam.Value) Then
                    ' Invariant formatting keeps '.' as the decimal separator; 1.5 is written as
                    ' "= 1.5" even where the current culture would produce "1,5". Nullable
                    ' builders such as ParamfldCustomerPoints land here, because a boxed Int64?
                    ' holding a value is a plain Int64.
                    strWheres.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spCurrentParam.ParameterName.Substring(1) & " = {0}", spCurrentParam.Value))
                ElseIf TypeOf spCurrentParam.Value Is Guid Then
                    ' A Guid is written as quoted text; a Guid column in the filter converts it
                    ' for comparison.
                    strWheres.Add(spCurrentParam.ParameterName.Substring(1) & " = '" & spCurrentParam.Value.ToString & "'")
                Else
                    ' DBNull takes this branch, since it matches none of the tests above, so a
                    ' nullable builder called with Nothing cannot be used for lookups. A Value of
                    ' Nothing fails earlier on GetType and is wrapped by the outer catch.
                    Throw New ApplicationException("Cannot select by data type '" & spCurrentParam.Value.GetType.ToString & "' on field [" & spCurrentParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' The LikeParam builders arrive here as strings wrapped in %, and since the comparison
            ' is '=', those % signs are matched literally. With no parameters the filter is empty
            ' and Select returns every row.
            drRowFound = dtTable.Select(String.Join(" AND ", strWheres.ToArray()))
            If drRowFound Is Nothing OrElse drRowFound.Length = 0 Then
                ' No match is reported as Nothing rather than an exception, so callers must test
                ' the result before using it.
                Return Nothing
            Else
                ' Select is given no sort order, so if several rows match, the one returned
                ' depends on the table's row order; no check is made that the match is unique.
                Return drRowFound(0)
            End If

        Catch tex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.LookupDataRowFromTable: Error filtering data in table ""Customer"": " & ex.Message, ex)

        End Try

    End Function

    ' // Looks up rows matching the parameters specified and returns them in a
    ' // typed data table.
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtCustomer, ByVal ParamArray aspParams() As SqlParameter) As clsDtCustomer

        ' Builds the same filter as LookupDataRowFromTable, with the same per-type literal rules
        ' and errors, but gathers every matching row into a new table.
        Dim strWheres As New List(Of String)
        Try
            ' Created through the parameterless constructor, so the result has the Customer table
            ' name and the schema that constructor sets up.
            Dim dtReturn As New clsDtCustomer

            ' // Build up where clause for each parameter passed.
            ' // Ensure all parameter names start with "@".
            For Each spCurrentParam As SqlParameter In aspParams
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If
                If TypeOf spCurrentParam.Value Is String Then
                    strWheres.Add(spCurrentParam.ParameterName.Substring(1) & " = '" & CType(spCurrentParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf spCurrentParam.Value Is Boolean Then
                    strWheres.Add(spCurrentParam.ParameterName.Substring(1) & " = " & CBool(CType(spCurrentParam.Value, Boolean)))
                ElseIf TypeOf spCurrentParam.Value Is DateTime Then
                    strWheres.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spCurrentParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spCurrentParam.Value))
                ElseIf IsNumeric(spCurrentParam.Value) Then
                    strWheres.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spCurrentParam.ParameterName.Substring(1) & " = {0}", spCurrentParam.Value))
                ElseIf TypeOf spCurrentParam.Value Is Guid Then
                    strWheres.Add(spCurrentParam.ParameterName.Substring(1) & " = '" & spCurrentParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spCurrentParam.Value.GetType.ToString & "' on field [" & spCurrentParam.ParameterName.Substring(1) & "]")
                End If
            Next
            Dim drRowFound() As clsDrCustomer = dtTable.Select(String.Join(" AND ", strWheres.ToArray()))
            If Not drRowFound Is Nothing Then
                For Each drCurrent As clsDrCustomer In drRowFound
                    ' ImportRow copies each row's values and RowState into dtReturn; the source
                    ' rows stay in dtTable, and later edits to the returned rows do not reach it.
                    dtReturn.ImportRow(drCurrent)
                Next
            End If
            ' No match gives an empty table, not Nothing, unlike the single-row lookup.
            Return dtReturn

        Catch tex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbCustomer.LookupDataTableFromTable: Error filtering data in table ""Customer"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' The key builder has no null path: the argument is a non-nullable Int64, and the BigInt type
    ''' is set explicitly rather than inferred.
    ''' </summary>
    Friend Shared Function ParamfldCustomerID(ByVal lngfldCustomerID As Int64) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerID"
        spParameter.SqlDbType = SqlDbType.BigInt
        spParameter.Value = lngfldCustomerID
        Return spParameter
    End Function

    ''' <summary>
    ''' Unlike the address builder and those after it, Nothing is not turned into DBNull here; the
    ''' Value is left as Nothing, and the lookup methods reject that value.
    ''' </summary>
    Friend Shared Function ParamfldCustomerCode(ByVal strfldCustomerCode As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerCode"
        spParameter.SqlDbType = SqlDbType.VarChar
        spParameter.Value = strfldCustomerCode
        Return spParameter
    End Function

    ''' <summary>
    ''' The argument goes through EscapeLikeWildcards before being wrapped in % on both sides to
    ''' form a contains-style pattern; the name is the same as ParamfldCustomerCode's, so it targets
    ''' the same column.
    ''' </summary>
    Friend Shared Function LikeParamfldCustomerCode(ByVal strfldCustomerCode As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerCode"
        spParameter.SqlDbType = SqlDbType.VarChar
        spParameter.Value = "%" & EscapeLikeWildcards(strfldCustomerCode) & "%"
        Return spParameter
    End Function

    ''' <summary>
    ''' Same shape as the code builder: VarChar, with Nothing stored as the value unchanged.
    ''' </summary>
    Friend Shared Function ParamfldCustomerName(ByVal strfldCustomerName As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerName"
        spParameter.SqlDbType = SqlDbType.VarChar
        spParameter.Value = strfldCustomerName
        Return spParameter
    End Function

    Friend Shared Function LikeParamfldCustomerName(ByVal strfldCustomerName As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerName"
        spParameter.SqlDbType = SqlDbType.VarChar
        spParameter.Value = "%" & EscapeLikeWildcards(strfldCustomerName) & "%"
        Return spParameter
    End Function

    ''' <summary>
    ''' Nothing is mapped to DBNull.Value so the parameter carries SQL NULL. In the deletes that
    ''' becomes "= NULL", which matches no row under ANSI NULL handling, and the lookups reject
    ''' DBNull outright.
    ''' </summary>
    Friend Shared Function ParamfldCustomerAddress(ByVal strfldCustomerAddress As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerAddress"
        spParameter.SqlDbType = SqlDbType.VarChar
        If strfldCustomerAddress Is Nothing Then
            spParameter.Value = DBNull.Value
        Else
            spParameter.Value = strfldCustomerAddress
        End If
        Return spParameter
    End Function

    ''' <summary>
    ''' The LikeParam builders have no Nothing check; their value is whatever text results from
    ''' wrapping EscapeLikeWildcards's output in %.
    ''' </summary>
    Friend Shared Function LikeParamfldCustomerAddress(ByVal strfldCustomerAddress As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerAddress"
        spParameter.SqlDbType = SqlDbType.VarChar
        spParameter.Value = "%" & EscapeLikeWildcards(strfldCustomerAddress) & "%"
        Return spParameter
    End Function

    ''' <summary>
    ''' The builders from here through Contact2 repeat the address pattern: VarChar, with Nothing
    ''' mapped to DBNull.
    ''' </summary>
    Friend Shared Function ParamfldCustomerCity(ByVal strfldCustomerCity As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerCity"
        spParameter.SqlDbType = SqlDbType.VarChar
        If strfldCustomerCity Is Nothing Then
            spParameter.Value = DBNull.Value
        Else
            spParameter.Value = strfldCustomerCity
        End If
        Return spParameter
    End Function

    Friend Shared Function LikeParamfldCustomerCity(ByVal strfldCustomerCity As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerCity"
        spParameter.SqlDbType = SqlDbType.VarChar
        spParameter.Value = "%" & EscapeLikeWildcards(strfldCustomerCity) & "%"
        Return spParameter
    End Function

    Friend Shared Function ParamfldCustomerState(ByVal strfldCustomerState As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerState"
        spParameter.SqlDbType = SqlDbType.VarChar
        If strfldCustomerState Is Nothing Then
            spParameter.Value = DBNull.Value
        Else
            spParameter.Value = strfldCustomerState
        End If
        Return spParameter
    End Function

    Friend Shared Function LikeParamfldCustomerState(ByVal strfldCustomerState As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerState"
        spParameter.SqlDbType = SqlDbType.VarChar
        spParameter.Value = "%" & EscapeLikeWildcards(strfldCustomerState) & "%"
        Return spParameter
    End Function

    Friend Shared Function ParamfldCustomerPostcode(ByVal strfldCustomerPostcode As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerPostcode"
        spParameter.SqlDbType = SqlDbType.VarChar
        If strfldCustomerPostcode Is Nothing Then
            spParameter.Value = DBNull.Value
        Else
            spParameter.Value = strfldCustomerPostcode
        End If
        Return spParameter
    End Function

    Friend Shared Function LikeParamfldCustomerPostcode(ByVal strfldCustomerPostcode As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerPostcode"
        spParameter.SqlDbType = SqlDbType.VarChar
        spParameter.Value = "%" & EscapeLikeWildcards(strfldCustomerPostcode) & "%"
        Return spParameter
    End Function

    Friend Shared Function ParamfldCustomerTel(ByVal strfldCustomerTel As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerTel"
        spParameter.SqlDbType = SqlDbType.VarChar
        If strfldCustomerTel Is Nothing Then
            spParameter.Value = DBNull.Value
        Else
            spParameter.Value = strfldCustomerTel
        End If
        Return spParameter
    End Function

    Friend Shared Function LikeParamfldCustomerTel(ByVal strfldCustomerTel As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerTel"
        spParameter.SqlDbType = SqlDbType.VarChar
        spParameter.Value = "%" & EscapeLikeWildcards(strfldCustomerTel) & "%"
        Return spParameter
    End Function

    Friend Shared Function ParamfldCustomerFax(ByVal strfldCustomerFax As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerFax"
        spParameter.SqlDbType = SqlDbType.VarChar
        If strfldCustomerFax Is Nothing Then
            spParameter.Value = DBNull.Value
        Else
            spParameter.Value = strfldCustomerFax
        End If
        Return spParameter
    End Function

    Friend Shared Function LikeParamfldCustomerFax(ByVal strfldCustomerFax As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerFax"
        spParameter.SqlDbType = SqlDbType.VarChar
        spParameter.Value = "%" & EscapeLikeWildcards(strfldCustomerFax) & "%"
        Return spParameter
    End Function

    Friend Shared Function ParamfldCustomerEmail(ByVal strfldCustomerEmail As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerEmail"
        spParameter.SqlDbType = SqlDbType.VarChar
        If strfldCustomerEmail Is Nothing Then
            spParameter.Value = DBNull.Value
        Else
            spParameter.Value = strfldCustomerEmail
        End If
        Return spParameter
    End Function

    Friend Shared Function LikeParamfldCustomerEmail(ByVal strfldCustomerEmail As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerEmail"
        spParameter.SqlDbType = SqlDbType.VarChar
        spParameter.Value = "%" & EscapeLikeWildcards(strfldCustomerEmail) & "%"
        Return spParameter
    End Function

    Friend Shared Function ParamfldCustomerWeb(ByVal strfldCustomerWeb As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerWeb"
        spParameter.SqlDbType = SqlDbType.VarChar
        If strfldCustomerWeb Is Nothing Then
            spParameter.Value = DBNull.Value
        Else
            spParameter.Value = strfldCustomerWeb
        End If
        Return spParameter
    End Function

    Friend Shared Function LikeParamfldCustomerWeb(ByVal strfldCustomerWeb As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerWeb"
        spParameter.SqlDbType = SqlDbType.VarChar
        spParameter.Value = "%" & EscapeLikeWildcards(strfldCustomerWeb) & "%"
        Return spParameter
    End Function

    Friend Shared Function ParamfldCustomerABN(ByVal strfldCustomerABN As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerABN"
        spParameter.SqlDbType = SqlDbType.VarChar
        If strfldCustomerABN Is Nothing Then
            spParameter.Value = DBNull.Value
        Else
            spParameter.Value = strfldCustomerABN
        End If
        Return spParameter
    End Function

    Friend Shared Function LikeParamfldCustomerABN(ByVal strfldCustomerABN As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerABN"
        spParameter.SqlDbType = SqlDbType.VarChar
        spParameter.Value = "%" & EscapeLikeWildcards(strfldCustomerABN) & "%"
        Return spParameter
    End Function

    Friend Shared Function ParamfldCustomerContact1(ByVal strfldCustomerContact1 As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerContact1"
        spParameter.SqlDbType = SqlDbType.VarChar
        If strfldCustomerContact1 Is Nothing Then
            spParameter.Value = DBNull.Value
        Else
            spParameter.Value = strfldCustomerContact1
        End If
        Return spParameter
    End Function

    Friend Shared Function LikeParamfldCustomerContact1(ByVal strfldCustomerContact1 As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerContact1"
        spParameter.SqlDbType = SqlDbType.VarChar
        spParameter.Value = "%" & EscapeLikeWildcards(strfldCustomerContact1) & "%"
        Return spParameter
    End Function

    Friend Shared Function ParamfldCustomerContact2(ByVal strfldCustomerContact2 As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerContact2"
        spParameter.SqlDbType = SqlDbType.VarChar
        If strfldCustomerContact2 Is Nothing Then
            spParameter.Value = DBNull.Value
        Else
            spParameter.Value = strfldCustomerContact2
        End If
        Return spParameter
    End Function

    Friend Shared Function LikeParamfldCustomerContact2(ByVal strfldCustomerContact2 As String) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerContact2"
        spParameter.SqlDbType = SqlDbType.VarChar
        spParameter.Value = "%" & EscapeLikeWildcards(strfldCustomerContact2) & "%"
        Return spParameter
    End Function

    ''' <summary>
    ''' Is Nothing is true when the Nullable has no value, which gives DBNull. Otherwise the boxed
    ''' value is the bare Boolean, so the lookups take their Boolean branch and write True or False.
    ''' </summary>
    Friend Shared Function ParamfldCustomerActive(ByVal blnfldCustomerActive As System.Nullable(Of Boolean)) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerActive"
        spParameter.SqlDbType = SqlDbType.Bit
        If blnfldCustomerActive Is Nothing Then
            spParameter.Value = DBNull.Value
        Else
            spParameter.Value = blnfldCustomerActive
        End If
        Return spParameter
    End Function

    ''' <summary>
    ''' A Nullable Int64 holding a value boxes to a plain Int64, which the lookups format as an
    ''' invariant number; no value gives DBNull and the BigInt type is kept.
    ''' </summary>
    Friend Shared Function ParamfldCustomerPoints(ByVal lngfldCustomerPoints As System.Nullable(Of Int64)) As SqlParameter
        Dim spParameter As New SqlParameter
        spParameter.ParameterName = "@fldCustomerPoints"
        spParameter.SqlDbType = SqlDbType.BigInt
        If lngfldCustomerPoints Is Nothing Then
            spParameter.Value = DBNull.Value
        Else
            spParameter.Value = lngfldCustomerPoints
        End If
        Return spParameter
    End Function

    Partial Friend Class clsDtCustomer
        Inherits TypedTableBase(Of clsDrCustomer)

        ''' <summary>
        ''' One DataColumn reference per Customer column, returned as is by the read-only Column
        ''' properties below.
        ''' </summary>
        Private m_dcfldCustomerID As DataColumn
        Private m_dcfldCustomerCode As DataColumn
        Private m_dcfldCustomerName As DataColumn
        Private m_dcfldCustomerAddress As DataColumn
        Private m_dcfldCustomerCity As DataColumn
        Private m_dcfldCustomerState As DataColumn
        Private m_dcfldCustomerPostcode As DataColumn
        Private m_dcfldCustomerTel As DataColumn
        Private m_dcfldCustomerFax As DataColumn
        Private m_dcfldCustomerEmail As DataColumn
        Private m_dcfldCustomerWeb As DataColumn
        Private m_dcfldCustomerABN As DataColumn
        Private m_dcfldCustomerContact1 As DataColumn
        Private m_dcfldCustomerContact2 As DataColumn
        Private m_dcfldCustomerActive As DataColumn
        Private m_dcfldCustomerPoints As DataColumn

        ''' <summary>
        ''' Names the table "Customer" and runs InitClass between BeginInit and EndInit, so the
        ''' schema setup happens as one initialization batch. LookupDataTableFromTable builds its
        ''' result table through this constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "Customer"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an existing table but no columns or rows.
        ''' CaseSensitive, Locale and Namespace are set only where they differ from the source's
        ''' DataSet, so matching values stay inherited. The source table must belong to a DataSet,
        ''' because table.DataSet is dereferenced without a check.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Deserialization path: the base constructor restores the table from the serialized data,
        ''' and InitVars then runs on the restored table.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Each Column property returns the stored DataColumn without creating one, so it is
        ''' Nothing until the field has been assigned.
        ''' </summary>
        Public ReadOnly Property fldCustomerIDColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerID
            End Get
        End Property

        Public ReadOnly Property fldCustomerCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerCode
            End Get
        End Property

        Public ReadOnly Property fldCustomerNameColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerName
            End Get
        End Property

        Public ReadOnly Property fldCustomerAddressColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerAddress
            End Get
        End Property

        Public ReadOnly Property fldCustomerCityColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerCity
            End Get
        End Property

        Public ReadOnly Property fldCustomerStateColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerState
            End Get
        End Property

        Public ReadOnly Property fldCustomerPostcodeColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerPostcode
            End Get
        End Property

        Public ReadOnly Property fldCustomerTelColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerTel
            End Get
        End Property

        Public ReadOnly Property fldCustomerFaxColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerFax
            End Get
        End Property

        Public ReadOnly Property fldCustomerEmailColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerEmail
            End Get
        End Property

        Public ReadOnly Property fldCustomerWebColumn() As DataColumn
            Get
                Return Me.m_dcfldCustomerWeb
            End Get
        End Property

        ''' <summary>
        ''' Four typed row events share the CustomerRowChangeEventHandler delegate, one each for a
        ''' row changing, changed, deleting and deleted.
        ''' </summary>
        Public Event CustomerRowChanging As CustomerRowChangeEventHandler

        Public Event CustomerRowChanged As CustomerRowChangeEventHandler

        Public Event CustomerRowDeleting As CustomerRowChangeEventHandler

        Public Event CustomerRowDeleted As CustomerRowChangeEventHandler

    End Class

End Class
