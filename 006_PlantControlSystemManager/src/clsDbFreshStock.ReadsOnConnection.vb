Partial Friend NotInheritable Class clsDbFreshStock

#Region " SELECT Queries "

    ''' <summary>
    ''' Returns the rows whose columns equal the given parameters, one column per parameter, as a
    ''' typed table.
    ''' </summary>
    Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtFreshStock

        ' Every step, from building the SQL to Fill, sits inside this Try, so the caller gets
        ' either a filled clsDtFreshStock or an exception and never a half-built command. A caller
        ' that passes Nothing instead of an array hits a NullReferenceException in the loop below,
        ' and it is wrapped too. Passing no arguments is different: that gives an empty array.
        Try
            Dim strSelect As String
            ' Holds one clause per parameter, in the same order as aspParams, so the WHERE text
            ' follows the caller's argument order.
            Dim lstWhereClauses As New List(Of String)

            ' Fill matches these columns to the typed table by name. A column renamed here would
            ' be added as an extra column instead of filling the typed one.
            strSelect = "SELECT " & _
                        "[fldFreshStockID], " & _
                        "[fldFreshStockQuantity], " & _
                        "[fldFreshStockDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldFreshStockState], " & _
                        "[fldFreshStockBarcode], " & _
                        "[fldFreshStockTypeID], " & _
                        "[fldProductCode] " & _
                        "FROM [FreshStock]"

            ' Worked example: parameters named "@fldOperatorCode" and "@fldFreshStockState" give
            ' "... FROM [FreshStock] WHERE [fldOperatorCode] = @fldOperatorCode AND
            ' [fldFreshStockState] = @fldFreshStockState". A Nothing entry in the array fails at
            ' the name check with a NullReferenceException.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Every name is checked before the command is built, so one bad name fails the
                ' whole call without reaching the server.
                If (spParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The parameter name is also the column name, so "@fldOperatorCode" becomes
                ' "[fldOperatorCode] = @fldOperatorCode". Trim strips every leading and trailing
                ' '@'. Each name must therefore match a FreshStock column, or the server rejects
                ' the query.
                lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' The clauses are joined with AND, so a row must match every parameter. With no
            ' parameters there is no WHERE and every row comes back.
            If (lstWhereClauses.Count > 0) Then strSelect &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")

            ' The command only borrows scConnection. Disposing the command at End Using does not
            ' close or dispose the connection, which stays the caller's to manage.
            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                ' The timeout is in seconds. When it expires, the error surfaces as the wrapped
                ' ApplicationException below.
                cmdSelect.CommandTimeout = 30
                ' The same objects that named the columns now supply the values. AddRange throws
                ' for a SqlParameter already held by another command's collection, so each call
                ' needs fresh parameter objects.
                cmdSelect.Parameters.AddRange(aspParams)

                ' The adapter is built from cmdSelect, so its SelectCommand carries this SQL,
                ' timeout and parameter list unchanged.
                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Each call fills a new table, so rows never build up across calls. The
                    ' returned object belongs to the caller, because neither Using block disposes
                    ' it.
                    Dim tblData As New clsDtFreshStock
                    ' Fill opens a closed connection and closes it again afterwards. A connection
                    ' that was already open is left open.
                    adpSelect.Fill(tblData)
                    ' Returning inside the Using blocks still disposes the adapter and then the
                    ' command before control reaches the caller.
                    Return tblData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not reported as a data retrieval
            ' error.
            Throw

        Catch ex As Exception
            ' Every other failure reaches the caller as an ApplicationException with the original
            ' kept as InnerException. That includes timeouts, a rejected ORDER BY and the missing
            ' '@' error.
            Throw New ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Works like GetDataTable with parameters, then sorts the rows by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtFreshStock

        ' Builds the same filtered SELECT as the parameter overload of GetDataTable and then adds
        ' ORDER BY, so filtering and the returned columns match that method and only the row order
        ' can differ.
        Try
            Dim strSelect As String
            Dim lstWhereClauses As New List(Of String)

            strSelect = "SELECT " & _
                        "[fldFreshStockID], " & _
                        "[fldFreshStockQuantity], " & _
                        "[fldFreshStockDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldFreshStockState], " & _
                        "[fldFreshStockBarcode], " & _
                        "[fldFreshStockTypeID], " & _
                        "[fldProductCode] " & _
                        "FROM [FreshStock]"

            ' Same name check and column mapping as GetDataTable. The loop runs before
            ' CheckOrderBy, so a bad parameter name is reported even when strOrderBy would also be
            ' rejected.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the text runs straight from FROM [FreshStock] to ORDER BY, so the
            ' whole table comes back sorted.
            If (lstWhereClauses.Count > 0) Then strSelect &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            ' ORDER BY has to come after WHERE. CheckOrderBy runs inside the Try, so a rejected
            ' clause reaches the caller wrapped like any other failure.
            strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Whatever CheckOrderBy returned is now part of the command text itself, not a
            ' parameter, so only the values in aspParams travel separately from the SQL.
            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                ' 30 seconds is also SqlCommand's default, so this line keeps the value fixed
                ' rather than changing it.
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim tblData As New clsDtFreshStock
                    ' Fill adds rows in the order the reader returns them, so the ORDER BY sets
                    ' the row order in the returned table.
                    adpSelect.Fill(tblData)
                    Return tblData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This Catch must stay above Catch ex As Exception. VB uses the first Catch whose type
            ' matches, and ThreadAbortException derives from Exception, so swapping them would
            ' send aborts into the wrapping branch.
            Throw

        Catch ex As Exception
            ' The message names GetDataTable, just as the unsorted overload's does, so the text
            ' alone does not tell the two apart. The stack trace of this new exception does.
            Throw New ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Works like GetDataTable with parameters, but String values are matched with LIKE.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtFreshStock

        ' Same structure as GetDataTable with parameters. Only the operator chosen for each
        ' parameter differs.
        Try
            Dim strSelect As String
            Dim lstWhereClauses As New List(Of String)

            strSelect = "SELECT " & _
                        "[fldFreshStockID], " & _
                        "[fldFreshStockQuantity], " & _
                        "[fldFreshStockDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldFreshStockState], " & _
                        "[fldFreshStockBarcode], " & _
                        "[fldFreshStockTypeID], " & _
                        "[fldProductCode] " & _
                        "FROM [FreshStock]"

            ' Worked example: "@fldFreshStockBarcode" with value "AB%" and "@fldFreshStockState"
            ' with value 2 give "WHERE [fldFreshStockBarcode] LIKE @fldFreshStockBarcode AND
            ' [fldFreshStockState] = @fldFreshStockState". That matches rows whose barcode starts
            ' with AB and whose state is 2.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only String values use LIKE. The caller supplies any % or _ wildcards. A string
                ' without them acts as an equality test, and a literal % or _ in the value still
                ' acts as a wildcard. Every other value, DBNull included, uses "=". Under SQL
                ' Server's default null handling "= NULL" matches no row.
                If (TypeOf spParam.Value Is String) Then
                    ' The column still comes from the parameter name, so "@fldProductCode" holding
                    ' a String becomes "[fldProductCode] LIKE @fldProductCode".
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' The choice depends on the runtime type of Value, not on the parameter's
                    ' DbType or SqlDbType. A value held as a SqlString or a Char is not a String
                    ' and gets "=", and so does a Value of Nothing.
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Mixed operators are still joined with AND, so a row must satisfy every LIKE and
            ' every equality at once.
            If (lstWhereClauses.Count > 0) Then strSelect &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The parameter objects supply both the LIKE patterns and the equality values.
                ' Their Value is sent as given, and no wildcard is added here.
                cmdSelect.Parameters.AddRange(aspParams)

                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim tblData As New clsDtFreshStock
                    adpSelect.Fill(tblData)
                    Return tblData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' A server error, such as an unknown column from a parameter name or a value that
            ' cannot convert to the column's type, arrives here and is wrapped with the server
            ' error kept as InnerException.
            Throw New ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Works like GetDataTableLike, then sorts the rows by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtFreshStock

        ' Combines the operator choice of GetDataTableLike with the ORDER BY of GetDataTableSort.
        ' The WHERE text is built first and ORDER BY is appended last.
        Try
            Dim strSelect As String
            Dim lstWhereClauses As New List(Of String)

            strSelect = "SELECT " & _
                        "[fldFreshStockID], " & _
                        "[fldFreshStockQuantity], " & _
                        "[fldFreshStockDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldFreshStockState], " & _
                        "[fldFreshStockBarcode], " & _
                        "[fldFreshStockTypeID], " & _
                        "[fldProductCode] " & _
                        "FROM [FreshStock]"

            ' The name check runs for each parameter before its operator is chosen, so a missing
            ' '@' fails the call whatever the value's type.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If (TypeOf spParam.Value Is String) Then
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstWhereClauses.Count > 0) Then strSelect &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            ' Only the value CheckOrderBy returns reaches the SQL. strOrderBy itself is never
            ' appended directly.
            strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' As in the other ParamArray overloads, the same objects that named the columns
                ' now carry the values the server compares against.
                cmdSelect.Parameters.AddRange(aspParams)

                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim tblData As New clsDtFreshStock
                    adpSelect.Fill(tblData)
                    ' The returned table holds the matching rows in the order set by the ORDER BY
                    ' clause.
                    Return tblData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the row with this ID, or an empty table when no row has it.
    ''' </summary>
    Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal lngfldFreshStockID As Int64) As clsDtFreshStock

        ' Unlike the ParamArray overloads, the WHERE clause here is fixed text with one parameter.
        ' There is therefore no name check, and the only assembly is of constant strings.
        Try
            Dim strSelect As String
            strSelect = "SELECT " & _
                        "[fldFreshStockID], " & _
                        "[fldFreshStockQuantity], " & _
                        "[fldFreshStockDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldFreshStockState], " & _
                        "[fldFreshStockBarcode], " & _
                        "[fldFreshStockTypeID], " & _
                        "[fldProductCode] " & _
                        "FROM [FreshStock]" & _
                        " WHERE [fldFreshStockID] = @fldFreshStockID"

            ' The command text has no caller-supplied parts. Only the ID value travels, as the
            ' single parameter.
            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' Because the value is Int64, AddWithValue sends the parameter as bigint.
                cmdSelect.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)

                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim tblData As New clsDtFreshStock
                    ' An ID that matches no row leaves the table empty without raising an error,
                    ' so callers must check Rows.Count before reading a row.
                    adpSelect.Fill(tblData)
                    Return tblData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same ID lookup as above, with strOrderBy checked and applied to the rows found.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal lngfldFreshStockID As Int64) As clsDtFreshStock

        ' The ORDER BY can only change the result when more than one row carries this ID.
        ' Otherwise it affects nothing but the check CheckOrderBy applies.
        Try
            Dim strSelect As String
            ' CheckOrderBy runs while the string is built inside the Try, so a rejected clause is
            ' wrapped like any other failure.
            strSelect = "SELECT " & _
                        "[fldFreshStockID], " & _
                        "[fldFreshStockQuantity], " & _
                        "[fldFreshStockDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldFreshStockState], " & _
                        "[fldFreshStockBarcode], " & _
                        "[fldFreshStockTypeID], " & _
                        "[fldProductCode] " & _
                        "FROM [FreshStock]" & _
                        " WHERE [fldFreshStockID] = @fldFreshStockID" & _
                        " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' As in the unsorted ID lookup, the Int64 value goes to the server as a bigint
                ' parameter.
                cmdSelect.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)

                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim tblData As New clsDtFreshStock
                    adpSelect.Fill(tblData)
                    ' A missing ID yields an empty table here too. A rejected strOrderBy yields
                    ' the wrapped exception instead, because the check runs before any query.
                    Return tblData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.GetDataTable: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets all data from the table "FreshStock", and returns it as a DataSet.
    ''' </summary>
    Friend Shared Function GetDataSet( _
                ByVal scConnection As SqlClient.SqlConnection) As clsDsFreshStock

        ' With no WHERE clause, every row of FreshStock is read into memory in one call, so the
        ' time and memory this takes grow with the table's size.
        Try
            Dim strSelect As String

            strSelect = "SELECT " & _
                        "[fldFreshStockID], " & _
                        "[fldFreshStockQuantity], " & _
                        "[fldFreshStockDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldFreshStockState], " & _
                        "[fldFreshStockBarcode], " & _
                        "[fldFreshStockTypeID], " & _
                        "[fldProductCode] " & _
                        "FROM [FreshStock]"

            ' No parameters are added, because the command text is constant.
            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30

                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Each call fills a new set, so repeated calls never merge rows into an
                    ' earlier result.
                    Dim dsData As New clsDsFreshStock
                    ' The rows go into the set's table named "FreshStock". Fill adds a table by
                    ' that name if the set has none.
                    adpSelect.Fill(dsData, "FreshStock")
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The DataSet overloads put GetDataSet in the message. The text therefore tells a
            ' failure here apart from the table overloads, though not from the other DataSet
            ' overloads.
            Throw New ApplicationException("clsDbFreshStock.GetDataSet: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns all rows sorted by strOrderBy, with no filter.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection) As clsDsFreshStock

        ' Same unfiltered read as GetDataSet. With no WHERE clause, ORDER BY comes straight after
        ' FROM.
        Try
            Dim strSelect As String

            strSelect = "SELECT " & _
                        "[fldFreshStockID], " & _
                        "[fldFreshStockQuantity], " & _
                        "[fldFreshStockDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldFreshStockState], " & _
                        "[fldFreshStockBarcode], " & _
                        "[fldFreshStockTypeID], " & _
                        "[fldProductCode] " & _
                        "FROM [FreshStock]" & _
                        " ORDER BY " & CheckOrderBy(strOrderBy)

            ' If CheckOrderBy throws, no command is ever created, because the string is finished
            ' before this Using starts.
            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30

                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim dsData As New clsDsFreshStock
                    ' Rows go into the set's FreshStock table in the order the server returns
                    ' them.
                    adpSelect.Fill(dsData, "FreshStock")
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.GetDataSet: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' DataSet version of GetDataTable with parameters. Parameter names become columns and are
    ''' joined with AND.
    ''' </summary>
    Friend Shared Function GetDataSet( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsFreshStock

        ' Builds the same WHERE text as the parameter overload of GetDataTable, and only the fill
        ' target differs, so the same naming and parameter-reuse rules apply.
        Try
            Dim strSelect As String
            Dim lstWhereClauses As New List(Of String)

            strSelect = "SELECT " & _
                        "[fldFreshStockID], " & _
                        "[fldFreshStockQuantity], " & _
                        "[fldFreshStockDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldFreshStockState], " & _
                        "[fldFreshStockBarcode], " & _
                        "[fldFreshStockTypeID], " & _
                        "[fldProductCode] " & _
                        "FROM [FreshStock]"

            ' Example: a single "@fldProductCode" gives "WHERE [fldProductCode] =
            ' @fldProductCode". A name without the '@', such as "fldProductCode", throws before
            ' any SQL is sent. The caller then sees "clsDbFreshStock.GetDataSet: Error retrieving
            ' data from table "FreshStock": Parameter name missing leading '@'. Parameter:
            ' fldProductCode".
            For Each spParam As SqlClient.SqlParameter In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If (lstWhereClauses.Count > 0) Then strSelect &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")


            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The parameters are attached only after the text is complete, so each name in the
                ' SQL has a matching entry in the collection.
                cmdSelect.Parameters.AddRange(aspParams)

                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim dsData As New clsDsFreshStock
                    adpSelect.Fill(dsData, "FreshStock")
                    ' With no parameters, the set's FreshStock table receives every row, as in the
                    ' parameterless GetDataSet.
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.GetDataSet: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Works like GetDataSet with parameters, then sorts the rows by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsFreshStock

        ' Filtered like GetDataSet with parameters, then sorted. The two steps are appended in
        ' that order, because ORDER BY must come after WHERE.
        Try
            Dim strSelect As String
            Dim lstWhereClauses As New List(Of String)

            strSelect = "SELECT " & _
                        "[fldFreshStockID], " & _
                        "[fldFreshStockQuantity], " & _
                        "[fldFreshStockDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldFreshStockState], " & _
                        "[fldFreshStockBarcode], " & _
                        "[fldFreshStockTypeID], " & _
                        "[fldProductCode] " & _
                        "FROM [FreshStock]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If (lstWhereClauses.Count > 0) Then strSelect &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            ' ORDER BY follows the optional WHERE, so with zero parameters the query still sorts
            ' the whole table.
            strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' Values are bound here, after CheckOrderBy has passed, so a rejected strOrderBy
                ' never attaches these objects to a command.
                cmdSelect.Parameters.AddRange(aspParams)

                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim dsData As New clsDsFreshStock
                    adpSelect.Fill(dsData, "FreshStock")
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.GetDataSet: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' DataSet version of GetDataTableLike. Only String values use LIKE.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsFreshStock

        ' DataSet version of the LIKE filter. The clauses are built exactly as in
        ' GetDataTableLike.
        Try
            Dim strSelect As String
            Dim lstWhereClauses As New List(Of String)

            strSelect = "SELECT " & _
                        "[fldFreshStockID], " & _
                        "[fldFreshStockQuantity], " & _
                        "[fldFreshStockDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldFreshStockState], " & _
                        "[fldFreshStockBarcode], " & _
                        "[fldFreshStockTypeID], " & _
                        "[fldProductCode] " & _
                        "FROM [FreshStock]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: "@fldOperatorCode" with the String "7%" gives "[fldOperatorCode] LIKE
                ' @fldOperatorCode", while the same name holding the Integer 7 gives
                ' "[fldOperatorCode] = @fldOperatorCode".
                If (TypeOf spParam.Value Is String) Then
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' A LIKE clause and an equality clause on different columns must both hold, because
            ' every clause is joined with AND.
            If (lstWhereClauses.Count > 0) Then strSelect &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim dsData As New clsDsFreshStock
                    ' The matching rows land in the set's FreshStock table, whatever operators
                    ' were used.
                    adpSelect.Fill(dsData, "FreshStock")
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.GetDataSet: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Works like GetDataSetLike, then sorts the rows by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsFreshStock

        ' Combines GetDataSetLike's operator choice with a checked ORDER BY. Filtering is decided
        ' first and sorting is appended last.
        Try
            Dim strSelect As String
            Dim lstWhereClauses As New List(Of String)

            strSelect = "SELECT " & _
                        "[fldFreshStockID], " & _
                        "[fldFreshStockQuantity], " & _
                        "[fldFreshStockDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldFreshStockState], " & _
                        "[fldFreshStockBarcode], " & _
                        "[fldFreshStockTypeID], " & _
                        "[fldProductCode] " & _
                        "FROM [FreshStock]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If (spParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a value whose runtime type is String switches to LIKE. Numeric, date and
                ' Nothing values keep "=".
                If (TypeOf spParam.Value Is String) Then
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If (lstWhereClauses.Count > 0) Then strSelect &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            ' Appended after the WHERE text, or straight after FROM when aspParams is empty.
            strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim dsData As New clsDsFreshStock
                    adpSelect.Fill(dsData, "FreshStock")
                    ' The set holds the filtered rows in the order given by the ORDER BY clause.
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.GetDataSet: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a set whose FreshStock table holds the row with this ID, or no rows when none has
    ''' it.
    ''' </summary>
    Friend Shared Function GetDataSet( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal lngfldFreshStockID As Int64) As clsDsFreshStock

        ' Same fixed single-ID query as the ID overload of GetDataTable, but the rows go into a
        ' clsDsFreshStock under the table name "FreshStock".
        Try
            Dim strSelect As String
            strSelect = "SELECT " & _
                        "[fldFreshStockID], " & _
                        "[fldFreshStockQuantity], " & _
                        "[fldFreshStockDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldFreshStockState], " & _
                        "[fldFreshStockBarcode], " & _
                        "[fldFreshStockTypeID], " & _
                        "[fldProductCode] " & _
                        "FROM [FreshStock]" & _
                        " WHERE [fldFreshStockID] = @fldFreshStockID"

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' As in the table version, the Int64 value goes to the server as a bigint.
                cmdSelect.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)

                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim dsData As New clsDsFreshStock
                    adpSelect.Fill(dsData, "FreshStock")
                    ' An ID with no row still returns a set, but its FreshStock table has no rows,
                    ' so callers must check the row count rather than test for Nothing.
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.GetDataSet: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same ID lookup as above, with strOrderBy checked and applied.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal lngfldFreshStockID As Int64) As clsDsFreshStock

        ' ID lookup into a set, with the caller's ordering passed through CheckOrderBy before the
        ' query is built.
        Try
            Dim strSelect As String
            ' CheckOrderBy runs during this assignment inside the Try. A rejected clause is
            ' therefore wrapped with the GetDataSet message, and no command is created.
            strSelect = "SELECT " & _
                        "[fldFreshStockID], " & _
                        "[fldFreshStockQuantity], " & _
                        "[fldFreshStockDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldFreshStockState], " & _
                        "[fldFreshStockBarcode], " & _
                        "[fldFreshStockTypeID], " & _
                        "[fldProductCode] " & _
                        "FROM [FreshStock]" & _
                        " WHERE [fldFreshStockID] = @fldFreshStockID" & _
                        " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' Only the ID travels as a parameter. The ORDER BY text is fixed once this line
                ' runs.
                cmdSelect.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)

                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim dsData As New clsDsFreshStock
                    adpSelect.Fill(dsData, "FreshStock")
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.GetDataSet: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same query and result as GetDataSet by ID. Only the method name in the error message
    ''' differs.
    ''' </summary>
    Friend Shared Function GetRecord( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal lngfldFreshStockID As Long) As clsDsFreshStock

        ' Long and Int64 are the same type in VB, so this parameter and the one in GetDataSet by
        ' ID accept the same values and send the same bigint.
        Try
            Dim strSelect As String
            strSelect = "SELECT " & _
                        "[fldFreshStockID], " & _
                        "[fldFreshStockQuantity], " & _
                        "[fldFreshStockDateTime], " & _
                        "[fldOperatorCode], " & _
                        "[fldFreshStockState], " & _
                        "[fldFreshStockBarcode], " & _
                        "[fldFreshStockTypeID], " & _
                        "[fldProductCode] " & _
                        "FROM [FreshStock]" & _
                        " WHERE [fldFreshStockID] = @fldFreshStockID"

            Using cmdSelect As New SqlClient.SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The parameter name must match "@fldFreshStockID" in the text above, or the
                ' server reports an undeclared variable and the call fails with the wrapped
                ' exception.
                cmdSelect.Parameters.AddWithValue("@fldFreshStockID", lngfldFreshStockID)

                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Dim dsData As New clsDsFreshStock
                    adpSelect.Fill(dsData, "FreshStock")
                    ' A missing ID returns a set with an empty FreshStock table, exactly as
                    ' GetDataSet by ID does.
                    Return dsData
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Only this message, which names GetRecord, distinguishes a failure here from the same
            ' failure in GetDataSet by ID.
            Throw New ApplicationException("clsDbFreshStock.GetRecord: Error retrieving data from table ""FreshStock"": " & ex.Message, ex)
        End Try

    End Function

#End Region

End Class
