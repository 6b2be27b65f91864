' Reads rows of the GoodsReceivedDetails table through a caller-supplied SqlConnection and returns
' them as the typed row, table or dataset classes clsDrGoodsReceivedDetails,
' clsDtGoodsReceivedDetails and clsDsGoodsReceivedDetails. Every reader selects the same ten
' columns and may add a WHERE clause, built either from the two key values or from SqlParameters
' whose names double as column names. The Sort variants also add an ORDER BY that first passes
' through ValidateOrderBy, and the Like variants compare string-valued parameters with LIKE so
' that wildcards in the value take effect. Each query runs through a SqlDataAdapter, which opens a
' closed connection for the Fill and closes it again but leaves an already open one open. Any
' failure other than a thread abort reaches the caller as an ApplicationException that names the
' method and wraps the original exception.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbGoodsReceivedDetails

#Region " SELECT "
    ''' <summary>
    ''' Checks that a sort expression only holds column names, brackets, commas and sort directions.
    ''' </summary>
    ''' <param name="strOrderBy">The column (and optionally order) to sort by (ex: "fldColumnName DESC")</param>
    ''' <returns>The unchanged sort expression</returns>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' The pattern allows only column names, each with an optional ASC or DESC.
        ' "[fldProductCode] DESC, fldGoodsReceivedID" passes, while anything holding a
        ' semicolon, quote, dash or parenthesis throws. Nothing and the empty string both
        ' pass.
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Callers invoke this while building their SQL inside their own Try block, so this
            ' ArgumentException reaches their callers wrapped in an ApplicationException with the
            ' original as InnerException.
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If
        Return OrderByTerm(strOrderBy)
    End Function

    ''' <summary>
    ''' Returns the first row that matches the given parameters.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <param name="aspParams">One or more SqlParameters to filter the query</param>
    ''' <returns>clsDrGoodsReceivedDetails</returns>
    ''' <remarks>All parameter names must match column names.</remarks>
    Friend Overloads Shared Function GetDataRow( _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDrGoodsReceivedDetails
        ' Stays Nothing when no row matches, so a Nothing result is how callers tell a miss from a
        ' hit.
        Dim drGoodsReceivedDetails As clsDrGoodsReceivedDetails = Nothing
        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            ' Each parameter becomes one equality test on the column of the same name. For
            ' example, a parameter "@fldGoodsReceivedID" with value 42 yields
            ' "[fldGoodsReceivedID] = @fldGoodsReceivedID", and the 42 reaches the server only as
            ' a parameter value, never inside the SQL text.
            For Each spParam In aspParams
                ' The '@' is needed because the name serves twice: as the placeholder in the SQL,
                ' and, with the '@' removed, as the column name. This check runs inside the Try,
                ' so its message reaches callers wrapped again by the catch below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends and nothing else, so the rest of the name must
                ' already be an exact column name. A misspelt name gets past this point and fails
                ' only when the server rejects the unknown column.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next
            ' Conditions are joined with AND, so parameters for columns a, b and c give "WHERE [a]
            ' = @a AND [b] = @b AND [c] = @c". An empty parameter array adds no WHERE at all, and
            ' the whole table is read.
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection)
                ' The timeout is in seconds and applies to this one query only.
                scCommand.CommandTimeout = 30
                ' The same SqlParameter objects that produced the WHERE text are added here, so
                ' the placeholders and the collection always agree. A SqlParameter that already
                ' sits in another command's collection cannot be added and raises an error, which
                ' the catch below wraps.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtGoodsReceivedDetails
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards, so callers may pass either an open or a closed connection.
                        daAdapter.Fill(dtTable)

                        ' With no ORDER BY, the server decides which matching row comes first, so
                        ' when several rows match, callers cannot rely on which one is returned.
                        If dtTable.Rows.Count > 0 Then
                            drGoodsReceivedDetails = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed on unchanged so that the wrapper below does not make it
            ' look like a data error.
            Throw

        Catch ex As Exception
            ' Every other failure, including the missing-'@' error above and any SQL error, is
            ' rewrapped with the table name, and the original is kept as InnerException.
            Throw New ApplicationException( _
                        "clsDbGoodsReceivedDetails.GetDataRow: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex _
            )
        End Try

        Return drGoodsReceivedDetails
    End Function

    ''' <summary>
    ''' Returns the first row that matches the given parameters, with wildcard character support.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <param name="aspParams">One or more SqlParameters to filter the query</param>
    ''' <returns>clsDrGoodsReceivedDetails</returns>
    ''' <remarks>All parameter names must match column names.</remarks>
    Friend Overloads Shared Function GetDataRowLike( _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDrGoodsReceivedDetails
        ' Stays Nothing when nothing matches, as in GetDataRow.
        Dim drGoodsReceivedDetails As clsDrGoodsReceivedDetails = Nothing
        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            ' The same name checks as GetDataRow apply; only the comparison operator chosen for
            ' each parameter differs.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values switch to LIKE, so "%" and "_" inside them act as wildcards.
                ' For example, @fldProductCode = "AB%" gives "[fldProductCode] LIKE
                ' @fldProductCode" and matches every code starting with AB, while a string with no
                ' wildcard matches much as equality would.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, dates, DBNull and a Nothing value are not String, so they keep the
                    ' plain equality test.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Mixed conditions are still joined with AND, for example "[fldProductCode] LIKE
            ' @fldProductCode AND [fldGoodsReceivedID] = @fldGoodsReceivedID".
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtGoodsReceivedDetails
                        daAdapter.Fill(dtTable)

                        ' A LIKE pattern can match many rows, and only the first one the server
                        ' returns is kept.
                        If dtTable.Rows.Count > 0 Then
                            drGoodsReceivedDetails = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Failures are wrapped the same way as in GetDataRow, and the original exception is
            ' kept as InnerException.
            Throw New ApplicationException( _
                        "clsDbGoodsReceivedDetails.GetDataRow: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex _
            )
        End Try

        Return drGoodsReceivedDetails
    End Function

    ''' <summary>
    ''' Returns a row from the GoodsReceivedDetails table based on its primary key.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <returns>clsDrGoodsReceivedDetails</returns>
    Friend Overloads Shared Function GetDataRow( _
     ByVal scConnection As SqlConnection, _
     ByVal lngfldGoodsReceivedID As Long, _
     ByVal strfldProductCode As String _
            ) As clsDrGoodsReceivedDetails
        ' Stays Nothing when no row has both key values.
        Dim drGoodsReceivedDetails As clsDrGoodsReceivedDetails = Nothing
        Try

            Dim strSql As String
            ' Both conditions use fixed parameter names, so this overload needs no name checks and
            ' always filters on the two columns together.
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET type, so the Long is sent as
                ' bigint and the String as nvarchar.
                scCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                ' A Nothing product code leaves this parameter without a value, so the server
                ' rejects the query and the error arrives wrapped by the catch below.
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtGoodsReceivedDetails
                        daAdapter.Fill(dtTable)

                        ' If several rows share both values, only the first one returned is kept.
                        If dtTable.Rows.Count > 0 Then
                            drGoodsReceivedDetails = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Failures are wrapped with the table name, keeping the original as InnerException.
            Throw New ApplicationException( _
                 "clsDbGoodsReceivedDetails.GetDataRow: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex _
            )
        End Try

        Return drGoodsReceivedDetails
    End Function

    ''' <summary>
    ''' Retrieves the entire GoodsReceivedDetails table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <returns>A populated instance of clsDtGoodsReceivedDetails</returns>
    Friend Shared Function GetDataTable( _
     ByVal scConnection As SqlConnection _
            ) As clsDtGoodsReceivedDetails
        Dim dtGoodsReceivedDetails As clsDtGoodsReceivedDetails
        Try

            Dim strSql As String
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The table is created here and is not disposed by this method, so the
                    ' returned instance belongs to the caller.
                    dtGoodsReceivedDetails = New clsDtGoodsReceivedDetails
                    ' An empty source table yields an empty table, not Nothing.
                    daAdapter.Fill(dtGoodsReceivedDetails)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The wrapped message names GetDataTable, and the original exception is kept as
            ' InnerException.
            Throw New ApplicationException( _
                 "clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex _
            )
        End Try

        Return dtGoodsReceivedDetails
    End Function

    ''' <summary>
    ''' Retrieves the entire GoodsReceivedDetails table in a specified order.
    ''' </summary>
    ''' <param name="strOrderBy">The column (and optionally order) to sort by (ex: "fldColumnName DESC")</param>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <returns>A populated instance of clsDtGoodsReceivedDetails</returns>
    Friend Shared Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection _
            ) As clsDtGoodsReceivedDetails
        Dim dtGoodsReceivedDetails As clsDtGoodsReceivedDetails
        Try

            Dim strSql As String
            ' ValidateOrderBy runs while the SQL is still being built, before any command exists,
            ' so a rejected sort expression never reaches the server. Its ArgumentException is
            ' wrapped by the catch below.
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtGoodsReceivedDetails = New clsDtGoodsReceivedDetails
                    ' Rows arrive in the order given by the validated ORDER BY.
                    daAdapter.Fill(dtGoodsReceivedDetails)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Failures, including a rejected sort expression, come back as an ApplicationException
            ' with the original exception kept inside.
            Throw New ApplicationException( _
                 "clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex _
            )
        End Try

        Return dtGoodsReceivedDetails
    End Function

    ''' <summary>
    ''' Returns a data table of rows that match the given WHERE condition.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <param name="aspParams">One or more SqlParameters to build the WHERE expression from.</param>
    ''' <returns>clsDtGoodsReceivedDetails</returns>
    ''' <remarks>All parameter names must match column names.</remarks>
    Friend Shared Function GetDataTable( _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDtGoodsReceivedDetails
        Dim dtIngredients As clsDtGoodsReceivedDetails
        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            ' This builds the same equality-only WHERE as the parameter form of GetDataRow, but
            ' keeps every matching row instead of just the first.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name comes from the parameter name with '@' stripped, so
                ' "@fldProductCode" filters [fldProductCode].
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters, no WHERE is added and every row is returned.
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Parameters already attached to another command cannot be added here; the
                ' resulting error is wrapped below.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtIngredients = New clsDtGoodsReceivedDetails
                    ' When nothing matches, an empty table comes back, not Nothing.
                    daAdapter.Fill(dtIngredients)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Both the '@' check and SQL errors arrive here and are wrapped with the table name.
            Throw New ApplicationException( _
                        "clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex _
            )
        End Try

        Return dtIngredients
    End Function

    ''' <summary>
    ''' Returns a data table of rows that match the given WHERE condition, sorted by the specified column(s).
    ''' </summary>
    ''' <param name="strOrderBy">The column (and optionally order) to sort by (ex: "fldColumnName DESC")</param>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <param name="aspParams">One or more SqlParameters to build the WHERE expression from.</param>
    ''' <returns>clsDtGoodsReceivedDetails</returns>
    ''' <remarks>All parameter names must match column names.</remarks>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDtGoodsReceivedDetails
        Dim dtIngredients As clsDtGoodsReceivedDetails
        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            ' Parameter names are checked before the sort expression, so a missing '@' is reported
            ' even when the sort expression would also be rejected.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE clause goes before the ORDER BY, as SQL clause order requires.
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' For example, one parameter @fldProductCode with sort "fldGoodsReceivedID DESC" gives
            ' "... WHERE [fldProductCode] = @fldProductCode ORDER BY " followed by
            ' ValidateOrderBy's result.
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtIngredients = New clsDtGoodsReceivedDetails
                    ' The filtered, sorted rows fill a new table that the caller owns.
                    daAdapter.Fill(dtIngredients)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' A rejected sort expression and a missing '@' both end up wrapped here.
            Throw New ApplicationException( _
                        "clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex _
            )
        End Try

        Return dtIngredients
    End Function

    ''' <summary>
    ''' Returns a data table of rows that match the given WHERE condition, with wildcard character support.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <param name="aspParams">One or more SqlParameters to build the WHERE expression from.</param>
    ''' <returns>clsDtGoodsReceivedDetails</returns>
    ''' <remarks>All parameter names must match column names.</remarks>
    Friend Shared Function GetDataTableLike( _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDtGoodsReceivedDetails
        Dim dtIngredients As clsDtGoodsReceivedDetails
        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            ' Name checks match the other parameter readers; only String values get LIKE.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value such as "%123" becomes a LIKE test, so its wildcards match many
                ' rows.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, including DBNull and Nothing, stay as equality tests.
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' All conditions are joined with AND, and an empty parameter array returns the whole
            ' table.
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtIngredients = New clsDtGoodsReceivedDetails
                    ' Every row matching all conditions is returned, and an empty table is
                    ' returned if none match.
                    daAdapter.Fill(dtIngredients)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Failures are wrapped with the table name, keeping the original exception inside.
            Throw New ApplicationException( _
                        "clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex _
            )
        End Try

        Return dtIngredients
    End Function

    ''' <summary>
    ''' Returns a data table of rows that match the given WHERE condition, sorted by the specified column(s), with wildcard character support.
    ''' </summary>
    ''' <param name="strOrderBy">The column (and optionally order) to sort by (ex: "fldColumnName DESC")</param>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <param name="aspParams">One or more SqlParameters to build the WHERE expression from.</param>
    ''' <returns>clsDtGoodsReceivedDetails</returns>
    ''' <remarks>All parameter names must match column names.</remarks>
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDtGoodsReceivedDetails
        Dim dtIngredients As clsDtGoodsReceivedDetails
        Try

            Dim strSql As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            ' This combines the Like comparison with the Sort ordering: name checks first, then
            ' the choice of operator per value.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values switch to LIKE; every other value keeps "=".
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' The ORDER BY follows the combined WHERE clause, and the sort expression is validated
            ' only after every parameter name has passed.
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtIngredients = New clsDtGoodsReceivedDetails
                    ' The matching rows are sorted by the server before they reach the new table.
                    daAdapter.Fill(dtIngredients)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Errors from the name check, from ValidateOrderBy and from the server all arrive here
            ' wrapped.
            Throw New ApplicationException( _
                        "clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex _
            )
        End Try

        Return dtIngredients
    End Function

    ''' <summary>
    ''' Returns a data table of a specific row based on the supplied partial key.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <returns>clsDtGoodsReceivedDetails</returns>
    Friend Shared Function GetDataTable( _
     ByVal scConnection As SqlConnection, _
     ByVal lngfldGoodsReceivedID As Long, _
     ByVal strfldProductCode As String _
            ) As clsDtGoodsReceivedDetails
        Dim dtGoodsReceivedDetails As clsDtGoodsReceivedDetails
        Try

            Dim strSql As String
            ' Both key columns are filtered, but the result is a table, so every row sharing the
            ' pair is returned rather than only the first.
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue sends the Long as bigint and the String as nvarchar.
                scCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtGoodsReceivedDetails = New clsDtGoodsReceivedDetails
                    ' With no match, the caller gets an empty table, not Nothing.
                    daAdapter.Fill(dtGoodsReceivedDetails)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Failures are wrapped with the table name, keeping the original exception inside.
            Throw New ApplicationException( _
                 "clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex _
            )
        End Try

        Return dtGoodsReceivedDetails
    End Function

    ''' <summary>
    ''' Returns a data table of a specific row based on the supplied partial key in a specified order.
    ''' </summary>
    ''' <param name="strOrderBy">The column (and optionally order) to sort by (ex: "fldColumnName DESC")</param>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <returns>clsDtGoodsReceivedDetails</returns>
    Friend Shared Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal lngfldGoodsReceivedID As Long, _
     ByVal strfldProductCode As String _
            ) As clsDtGoodsReceivedDetails
        Dim dtGoodsReceivedDetails As clsDtGoodsReceivedDetails
        Try

            Dim strSql As String
            ' The ORDER BY only changes the result when more than one row shares both key values;
            ' the sort expression is validated before the command is created.
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                ' A Nothing product code leaves this parameter without a value, and the server
                ' rejects the query.
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtGoodsReceivedDetails = New clsDtGoodsReceivedDetails
                    ' The rows fill a new table that the caller owns.
                    daAdapter.Fill(dtGoodsReceivedDetails)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' A rejected sort expression is wrapped here along with any SQL error.
            Throw New ApplicationException( _
                 "clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex _
            )
        End Try

        Return dtGoodsReceivedDetails
    End Function

    ''' <summary>
    ''' Retrieves the entire GoodsReceivedDetails table, in a dataset.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <returns>A populated instance of clsDsGoodsReceivedDetails</returns>
    Friend Overloads Shared Function GetDataSet( _
     ByVal scConnection As SqlConnection _
            ) As clsDsGoodsReceivedDetails
        Dim dsGoodsReceivedDetails As clsDsGoodsReceivedDetails
        Try

            Dim strSql As String
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The dataset is created here and is not disposed, so the caller owns it.
                    dsGoodsReceivedDetails = New clsDsGoodsReceivedDetails
                    ' The name given to Fill selects which table inside the dataset receives the
                    ' rows; if the dataset has no table by that name, the adapter adds one.
                    daAdapter.Fill(dsGoodsReceivedDetails, "GoodsReceivedDetails")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The wrapped message names GetDataSet, and the original exception is kept as
            ' InnerException.
            Throw New ApplicationException( _
                 "clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex _
            )
        End Try

        Return dsGoodsReceivedDetails
    End Function

    ''' <summary>
    ''' Retrieves the entire GoodsReceivedDetails table, in a dataset, sorted by the given column name(s).
    ''' </summary>
    ''' <param name="strOrderBy">The column (and optionally order) to sort by (ex: "fldColumnName DESC")</param>
    ''' <param name="scConnection">A valid SqlConnection</param>
    ''' <returns>A populated instance of clsDsGoodsReceivedDetails</returns>
    Friend Overloads Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection _
            ) As clsDsGoodsReceivedDetails
        Dim dsGoodsReceivedDetails As clsDsGoodsReceivedDetails
        Try

            Dim strSql As String
            ' ValidateOrderBy runs before the command exists, so an invalid sort expression ends
            ' in the catch below and never reaches the server.
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dsGoodsReceivedDetails = New clsDsGoodsReceivedDetails
                    ' The sorted rows go into the dataset's GoodsReceivedDetails table, just as in
                    ' GetDataSet.
                    daAdapter.Fill(dsGoodsReceivedDetails, "GoodsReceivedDetails")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Both rejected sort expressions and SQL errors come back wrapped, with the original
            ' exception kept inside.
            Throw New ApplicationException( _
                 "clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex _
            )
        End Try

        Return dsGoodsReceivedDetails
    End Function

#End Region

End Class
