Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing
    ''' <summary>
    ''' This method returns Pricing rows filtered by the given parameters and sorted by strOrderBy.
    ''' Each parameter name, less its '@', must be a column of Pricing, and String values are
    ''' matched as LIKE patterns.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtPricing
        ' The Try covers building the SQL as well as running it. A missing '@', a Nothing element
        ' in aspParams or a failure inside OrderByTerm therefore reaches the caller as the same
        ' kind of ApplicationException as a database error.
        Try
            ' strSQL grows in three steps: the fixed SELECT, then an optional WHERE built from
            ' aspParams, then the ORDER BY. The text is complete before any connection is opened,
            ' so a bad parameter name fails without touching the database.
            Dim strSQL As String
            ' sqlPrm is the loop variable for aspParams. Declaring it here rather than in the For
            ' Each changes nothing about how the loop runs.
            Dim sqlPrm As SqlParameter
            ' lstWhere holds one condition per parameter, in the order the caller passed them. For
            ' example, @fldPricingName = "Heavy%" and @fldPricingMinFat = 3 give "WHERE
            ' [fldPricingName] LIKE @fldPricingName AND [fldPricingMinFat] = @fldPricingMinFat".
            Dim lstWhere As New List(Of String)

            ' This column list is repeated word for word in every method of this class. A column
            ' added, removed or renamed must change in all seven so that every result has the same
            ' shape.
            strSQL = "SELECT " &
                        "[fldPricingCode], " &
                        "[fldPricingName], " &
                        "[fldPricingMinWeight], " &
                        "[fldPricingMaxWeightUnit], " &
                        "[fldPricingMinFat], " &
                        "[fldPricingMinFatPenalty], " &
                        "[fldPricingMinWeightUnit], " &
                        "[fldPricingMSAPenalty], " &
                        "[fldPricingDentureThreshold], " &
                        "[fldPricingDentureThersholdPenalty], " &
                        "[fldPricingDentureThresholdUnit], " &
                        "[fldPricingDentureLevel1], " &
                        "[fldPricingDentureLevel1Penalty], " &
                        "[fldPricingDentureLevel2], " &
                        "[fldPricingDentureLevel2Penalty], " &
                        "[fldPricingMinWeight2], " &
                        "[fldPricingMaxWeight2], " &
                        "[fldPricingMinWeightUnit2], " &
                        "[fldPricingMaxWeightUnit2], " &
                        "[fldPricingFat1Min], " &
                        "[fldPricingFat1Penalty], " &
                        "[fldPricingFat2Penalty], " &
                        "[fldPricingFat1Max], " &
                        "[fldPricingFat2Max], " &
                        "[fldPricingFat2Min], " &
                        "[fldPricingFat3Min], " &
                        "[fldPricingFat3Max], " &
                        "[fldPricingFat3Penalty], " &
                        "[fldPricingFat4Min], " &
                        "[fldPricingFat4Max], " &
                        "[fldPricingFat4Penalty], " &
                        "[fldPricingFat5Min], " &
                        "[fldPricingFat5Max], " &
                        "[fldPricingFat5Penalty], " &
                        "[fldPricingMaxWeight], " &
                        "[fldPricingMinWeight3], " &
                        "[fldPricingMinWeightUnit3], " &
                        "[fldPricingMaxWeight3], " &
                        "[fldPricingMaxWeightUnit3], " &
                        "[fldPricingMinWeight4], " &
                        "[fldPricingMinWeightUnit4], " &
                        "[fldPricingMaxWeightUnit4], " &
                        "[fldPricingMaxWeight4], " &
                        "[fldPricingWeightPenalty], " &
                        "[fldPricingWeightPenalty2], " &
                        "[fldPricingWeightPenalty3], " &
                        "[fldPricingWeightPenalty4], " &
                        "[fldPricingMinWeight5], " &
                        "[fldPricingMinWeightUnit5], " &
                        "[fldPricingWeightPenalty5], " &
                        "[fldPricingMaxWeight5], " &
                        "[fldPricingMaxWeightUnit5], " &
                        "[fldPricingMinWeight6], " &
                        "[fldPricingMinWeightUnit6], " &
                        "[fldPricingWeightPenalty6], " &
                        "[fldPricingMaxWeight6], " &
                        "[fldPricingMaxWeightUnit6], " &
                        "[fldPricingMinWeight7], " &
                        "[fldPricingMinWeightUnit7], " &
                        "[fldPricingWeightPenalty7], " &
                        "[fldPricingMaxWeight7], " &
                        "[fldPricingMaxWeightUnit7] " &
                    "FROM [Pricing]"
            ' A call with no parameters passes an empty array and produces no WHERE clause. If
            ' Nothing is passed explicitly as the array, For Each throws and the error is wrapped
            ' below.
            For Each sqlPrm In aspParams
                ' The leading '@' is required because the same name goes into the SQL text twice:
                ' trimmed, as the column, and untrimmed, as the placeholder. Without it the filter
                ' would read "[x] = x", which compares the column with itself instead of with the
                ' parameter value. This throw is inside the Try, so the caller receives it wrapped
                ' in the ApplicationException built below.
                If Not sqlPrm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlPrm.ParameterName)

                ' The test looks at the runtime type of Value, not at SqlDbType. A parameter
                ' declared NVarChar whose Value is DBNull.Value therefore goes to "=", while a
                ' number held as the String "5" goes to LIKE. Trim strips every '@' at either end
                ' of the name, so "@fldPricingName" becomes the column fldPricingName.
                If TypeOf sqlPrm.Value Is String Then
                    ' Any String value turns the test into LIKE, so the caller supplies the
                    ' wildcards. For example, @fldPricingName with "Heavy%" gives
                    ' "[fldPricingName] LIKE @fldPricingName" and matches every name starting with
                    ' Heavy. A value without % or _ behaves much like equality, and numbers and
                    ' other non-string values fall through to "=".
                    lstWhere.Add("[" & sqlPrm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlPrm.ParameterName)
                Else
                    ' A Value of DBNull.Value produces "= NULL", which matches no rows while
                    ' ANSI_NULLS is on. A Value of Nothing is sent as no value at all, so SQL
                    ' Server rejects the command and the error comes back wrapped below.
                    lstWhere.Add("[" & sqlPrm.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlPrm.ParameterName)
                End If
            Next    'sqlPrm
            ' Filters are joined with AND, so a row must satisfy every parameter. With no
            ' parameters there is no WHERE clause and every pricing row is returned.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' strOrderBy is appended verbatim as SQL text, so it must be a valid ORDER BY list of
            ' Pricing columns, such as "[fldPricingName], [fldPricingCode] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' A new connection is built on each call from the shared connection string. End Using
            ' disposes it even when an exception leaves the block, so no connection outlives the
            ' call.
            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' The connection is opened here rather than left to Fill. Because it is already
                ' open when Fill runs, Fill uses it as it is and does not close it, and the lines
                ' below handle that.
                sqlConn.Open()

                ' The SQL text holds only column names and placeholders. Values travel in the
                ' parameter collection, so quotes or brackets inside a value never change the
                ' structure of the statement.
                Using sqlComm As New SqlCommand(strSQL, sqlConn)

                    ' 30 seconds is the SqlCommand default. A query that runs longer raises a
                    ' SqlException, which is reported as an ApplicationException below.
                    sqlComm.CommandTimeout = 30
                    ' A SqlParameter can belong to only one parameter collection, and this method
                    ' never clears the command's collection. Callers must therefore pass new
                    ' parameter objects on each call, because adding objects that already sit in
                    ' another command's collection throws.
                    sqlComm.Parameters.AddRange(aspParams)

                    ' The adapter runs sqlComm as its SelectCommand when Fill is called. No
                    ' insert, update or delete command is set on it, so it is used here only to
                    ' read.
                    Using sqlDA As New SqlDataAdapter(sqlComm)
                        ' The result is created only here, just before Fill, so a failure at any
                        ' earlier step raises instead of returning a half-built table. A filter
                        ' that matches nothing returns an empty table, not Nothing.
                        GetDataTableLikeSort = New clsDtPricing
                        ' Fill maps result columns to the table's columns by name, so the SELECT
                        ' list does not need to follow the table's column order.
                        sqlDA.Fill(GetDataTableLikeSort)
                    End Using

                End Using

                ' Close hands the connection back before End Using disposes it. If an exception is
                ' thrown earlier, this line is skipped, but the Using block still disposes the
                ' connection.
                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so the abort is not reported as an
            ' ordinary data error. The runtime raises it again at the end of the catch block
            ' anyway, but wrapping it would hide its type from handlers further up.
            Throw
        Catch ex As Exception
            ' Every other failure becomes an ApplicationException that keeps the original as
            ' InnerException, whether it comes from the connection, a timeout, a column name that
            ' doesn't exist or the '@' check above. The text names GetDataTable, the same as the
            ' next method, so the stack trace is what tells the two apart.
            Throw New ApplicationException("clsDbPricing.GetDataTable: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This returns the rows whose fldPricingCode equals strfldPricingCode exactly, with no pattern
    ''' matching. An unknown code gives an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(strfldPricingCode As String) As clsDtPricing
        ' This method uses the same error wrapping as GetDataTableLikeSort. The only caller input
        ' is strfldPricingCode, which travels as a parameter value and never enters the SQL text.
        Try
            ' Unlike the filtering methods, this query text is fixed. Nothing is appended after
            ' the WHERE clause, and the database decides the row order.
            Dim strSQL As String

            ' The placeholder @fldPricingCode in this WHERE clause must match the name of the
            ' parameter added below. If only one of them is renamed, SQL Server rejects the query
            ' because the variable is not declared.
            strSQL = "SELECT " &
                        "[fldPricingCode], " &
                        "[fldPricingName], " &
                        "[fldPricingMinWeight], " &
                        "[fldPricingMaxWeightUnit], " &
                        "[fldPricingMinFat], " &
                        "[fldPricingMinFatPenalty], " &
                        "[fldPricingMinWeightUnit], " &
                        "[fldPricingMSAPenalty], " &
                        "[fldPricingDentureThreshold], " &
                        "[fldPricingDentureThersholdPenalty], " &
                        "[fldPricingDentureThresholdUnit], " &
                        "[fldPricingDentureLevel1], " &
                        "[fldPricingDentureLevel1Penalty], " &
                        "[fldPricingDentureLevel2], " &
                        "[fldPricingDentureLevel2Penalty], " &
                        "[fldPricingMinWeight2], " &
                        "[fldPricingMaxWeight2], " &
                        "[fldPricingMinWeightUnit2], " &
                        "[fldPricingMaxWeightUnit2], " &
                        "[fldPricingFat1Min], " &
                        "[fldPricingFat1Penalty], " &
                        "[fldPricingFat2Penalty], " &
                        "[fldPricingFat1Max], " &
                        "[fldPricingFat2Max], " &
                        "[fldPricingFat2Min], " &
                        "[fldPricingFat3Min], " &
                        "[fldPricingFat3Max], " &
                        "[fldPricingFat3Penalty], " &
                        "[fldPricingFat4Min], " &
                        "[fldPricingFat4Max], " &
                        "[fldPricingFat4Penalty], " &
                        "[fldPricingFat5Min], " &
                        "[fldPricingFat5Max], " &
                        "[fldPricingFat5Penalty], " &
                        "[fldPricingMaxWeight], " &
                        "[fldPricingMinWeight3], " &
                        "[fldPricingMinWeightUnit3], " &
                        "[fldPricingMaxWeight3], " &
                        "[fldPricingMaxWeightUnit3], " &
                        "[fldPricingMinWeight4], " &
                        "[fldPricingMinWeightUnit4], " &
                        "[fldPricingMaxWeightUnit4], " &
                        "[fldPricingMaxWeight4], " &
                        "[fldPricingWeightPenalty], " &
                        "[fldPricingWeightPenalty2], " &
                        "[fldPricingWeightPenalty3], " &
                        "[fldPricingWeightPenalty4], " &
                        "[fldPricingMinWeight5], " &
                        "[fldPricingMinWeightUnit5], " &
                        "[fldPricingWeightPenalty5], " &
                        "[fldPricingMaxWeight5], " &
                        "[fldPricingMaxWeightUnit5], " &
                        "[fldPricingMinWeight6], " &
                        "[fldPricingMinWeightUnit6], " &
                        "[fldPricingWeightPenalty6], " &
                        "[fldPricingMaxWeight6], " &
                        "[fldPricingMaxWeightUnit6], " &
                        "[fldPricingMinWeight7], " &
                        "[fldPricingMinWeightUnit7], " &
                        "[fldPricingWeightPenalty7], " &
                        "[fldPricingMaxWeight7], " &
                        "[fldPricingMaxWeightUnit7] " &
                    "FROM [Pricing] " &
                    "WHERE [fldPricingCode] = @fldPricingCode"

            ' As in GetDataTableLikeSort, there is one connection per call, and End Using disposes
            ' it on every path.
            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Opening first means a bad connection string, a failed login or an unreachable
                ' server fails here, before the command exists. The Catch below wraps that
                ' failure.
                sqlConn.Open()

                ' The command is new on each call, and the parameter below is created inside this
                ' method. Unlike the ParamArray methods, the caller has no SqlParameter object
                ' that could be reused by mistake.
                Using sqlComm As New SqlCommand(strSQL, sqlConn)

                    ' This uses the same 30-second limit as every other method in this class.
                    ' Keeping the values equal gives all Pricing reads the same timeout behaviour.
                    sqlComm.CommandTimeout = 30

                    ' AddWithValue types the parameter from the value, here a String, so it is
                    ' sent as NVarChar. Passing Nothing leaves the parameter without a value, and
                    ' the query then fails instead of matching null codes.
                    sqlComm.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)

                    ' The adapter fills through sqlComm, which already carries the @fldPricingCode
                    ' parameter.
                    Using sqlDA As New SqlDataAdapter(sqlComm)
                        ' Assigning to the function name sets the return value. It stays Nothing
                        ' until this line, but any earlier failure is rethrown by a Catch below,
                        ' so a caller never receives Nothing.
                        GetDataTable = New clsDtPricing
                        ' Fill returns the number of rows it added, and that number is not kept.
                        ' The table itself is the whole result.
                        sqlDA.Fill(GetDataTable)
                    End Using

                End Using

                ' This is the same close as in GetDataTableLikeSort. On an exception this line is
                ' skipped, and End Using disposes the connection instead.
                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' The bare Throw keeps the original stack trace, where Throw ex would restart the
            ' trace at this line.
            Throw
        Catch ex As Exception
            ' The message joins a fixed prefix with the inner exception's text. The full original
            ' exception is kept as InnerException for callers that need its type or details.
            Throw New ApplicationException("clsDbPricing.GetDataTable: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This uses the same filter as GetDataTable with a caller-supplied order. strOrderBy follows
    ''' the same text rules as in GetDataTableLikeSort.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, strfldPricingCode As String) As clsDtPricing
        ' This Try also covers the call to OrderByTerm inside the string expression below. A
        ' failure there is wrapped the same way as a database error.
        Try
            ' strSQL is built in a single expression, with the ORDER BY text joined on directly
            ' after the fixed WHERE clause.
            Dim strSQL As String

            ' Because the filter is an exact match on the code, the order only matters when
            ' several rows share that code. For example, code "A1" with strOrderBy
            ' "[fldPricingName]" sorts the rows carrying A1 by whatever OrderByTerm returns for
            ' that text.
            strSQL = "SELECT " &
                        "[fldPricingCode], " &
                        "[fldPricingName], " &
                        "[fldPricingMinWeight], " &
                        "[fldPricingMaxWeightUnit], " &
                        "[fldPricingMinFat], " &
                        "[fldPricingMinFatPenalty], " &
                        "[fldPricingMinWeightUnit], " &
                        "[fldPricingMSAPenalty], " &
                        "[fldPricingDentureThreshold], " &
                        "[fldPricingDentureThersholdPenalty], " &
                        "[fldPricingDentureThresholdUnit], " &
                        "[fldPricingDentureLevel1], " &
                        "[fldPricingDentureLevel1Penalty], " &
                        "[fldPricingDentureLevel2], " &
                        "[fldPricingDentureLevel2Penalty], " &
                        "[fldPricingMinWeight2], " &
                        "[fldPricingMaxWeight2], " &
                        "[fldPricingMinWeightUnit2], " &
                        "[fldPricingMaxWeightUnit2], " &
                        "[fldPricingFat1Min], " &
                        "[fldPricingFat1Penalty], " &
                        "[fldPricingFat2Penalty], " &
                        "[fldPricingFat1Max], " &
                        "[fldPricingFat2Max], " &
                        "[fldPricingFat2Min], " &
                        "[fldPricingFat3Min], " &
                        "[fldPricingFat3Max], " &
                        "[fldPricingFat3Penalty], " &
                        "[fldPricingFat4Min], " &
                        "[fldPricingFat4Max], " &
                        "[fldPricingFat4Penalty], " &
                        "[fldPricingFat5Min], " &
                        "[fldPricingFat5Max], " &
                        "[fldPricingFat5Penalty], " &
                        "[fldPricingMaxWeight], " &
                        "[fldPricingMinWeight3], " &
                        "[fldPricingMinWeightUnit3], " &
                        "[fldPricingMaxWeight3], " &
                        "[fldPricingMaxWeightUnit3], " &
                        "[fldPricingMinWeight4], " &
                        "[fldPricingMinWeightUnit4], " &
                        "[fldPricingMaxWeightUnit4], " &
                        "[fldPricingMaxWeight4], " &
                        "[fldPricingWeightPenalty], " &
                        "[fldPricingWeightPenalty2], " &
                        "[fldPricingWeightPenalty3], " &
                        "[fldPricingWeightPenalty4], " &
                        "[fldPricingMinWeight5], " &
                        "[fldPricingMinWeightUnit5], " &
                        "[fldPricingWeightPenalty5], " &
                        "[fldPricingMaxWeight5], " &
                        "[fldPricingMaxWeightUnit5], " &
                        "[fldPricingMinWeight6], " &
                        "[fldPricingMinWeightUnit6], " &
                        "[fldPricingWeightPenalty6], " &
                        "[fldPricingMaxWeight6], " &
                        "[fldPricingMaxWeightUnit6], " &
                        "[fldPricingMinWeight7], " &
                        "[fldPricingMinWeightUnit7], " &
                        "[fldPricingWeightPenalty7], " &
                        "[fldPricingMaxWeight7], " &
                        "[fldPricingMaxWeightUnit7] " &
                    "FROM [Pricing] " &
                    "WHERE [fldPricingCode] = @fldPricingCode" &
                    " ORDER BY " & OrderByTerm(strOrderBy)

            ' There is one connection per call, disposed at End Using, as in the other methods.
            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Connection failures surface here and are wrapped by the Catch below.
                sqlConn.Open()

                ' The SQL already includes the ORDER BY, so the command needs only the code
                ' parameter.
                Using sqlComm As New SqlCommand(strSQL, sqlConn)

                    ' This is the same 30-second limit as the other methods.
                    sqlComm.CommandTimeout = 30

                    ' As in GetDataTable, the code is passed as a parameter typed from the String,
                    ' and the placeholder name must match the one in the WHERE clause above.
                    sqlComm.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)

                    ' The adapter reads through sqlComm with the parameter already in place.
                    Using sqlDA As New SqlDataAdapter(sqlComm)
                        ' The return value is set only here, so an earlier failure is rethrown
                        ' instead of returning Nothing.
                        GetDataTableSort = New clsDtPricing
                        ' Rows arrive in the order the ORDER BY gives, and Fill adds them to the
                        ' table in that order.
                        sqlDA.Fill(GetDataTableSort)
                    End Using

                End Using

                ' The connection is closed before End Using disposes it, and this line is skipped
                ' on an exception.
                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' The bare Throw keeps the abort's original type and stack trace.
            Throw
        Catch ex As Exception
            ' This method shares its message prefix with GetDataTable and GetDataTableLikeSort.
            ' Only the stack trace in the wrapped exception shows which of the three failed.
            Throw New ApplicationException("clsDbPricing.GetDataTable: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This overload loads every Pricing row with no filter and no order. A call with no arguments
    ''' binds here rather than to the ParamArray overload, because VB prefers the overload that
    ''' needs no expanded array.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsPricing
        ' This overload takes no caller input, so any failure comes from the connection, the
        ' server or a column in the SELECT list that the table lacks.
        Try
            ' strSQL is assigned once and never extended, because this overload has no filter and
            ' no order.
            Dim strSQL As String

            ' With no WHERE and no ORDER BY, every Pricing row comes back in whatever order SQL
            ' Server produces.
            strSQL = "SELECT " &
                        "[fldPricingCode], " &
                        "[fldPricingName], " &
                        "[fldPricingMinWeight], " &
                        "[fldPricingMaxWeightUnit], " &
                        "[fldPricingMinFat], " &
                        "[fldPricingMinFatPenalty], " &
                        "[fldPricingMinWeightUnit], " &
                        "[fldPricingMSAPenalty], " &
                        "[fldPricingDentureThreshold], " &
                        "[fldPricingDentureThersholdPenalty], " &
                        "[fldPricingDentureThresholdUnit], " &
                        "[fldPricingDentureLevel1], " &
                        "[fldPricingDentureLevel1Penalty], " &
                        "[fldPricingDentureLevel2], " &
                        "[fldPricingDentureLevel2Penalty], " &
                        "[fldPricingMinWeight2], " &
                        "[fldPricingMaxWeight2], " &
                        "[fldPricingMinWeightUnit2], " &
                        "[fldPricingMaxWeightUnit2], " &
                        "[fldPricingFat1Min], " &
                        "[fldPricingFat1Penalty], " &
                        "[fldPricingFat2Penalty], " &
                        "[fldPricingFat1Max], " &
                        "[fldPricingFat2Max], " &
                        "[fldPricingFat2Min], " &
                        "[fldPricingFat3Min], " &
                        "[fldPricingFat3Max], " &
                        "[fldPricingFat3Penalty], " &
                        "[fldPricingFat4Min], " &
                        "[fldPricingFat4Max], " &
                        "[fldPricingFat4Penalty], " &
                        "[fldPricingFat5Min], " &
                        "[fldPricingFat5Max], " &
                        "[fldPricingFat5Penalty], " &
                        "[fldPricingMaxWeight], " &
                        "[fldPricingMinWeight3], " &
                        "[fldPricingMinWeightUnit3], " &
                        "[fldPricingMaxWeight3], " &
                        "[fldPricingMaxWeightUnit3], " &
                        "[fldPricingMinWeight4], " &
                        "[fldPricingMinWeightUnit4], " &
                        "[fldPricingMaxWeightUnit4], " &
                        "[fldPricingMaxWeight4], " &
                        "[fldPricingWeightPenalty], " &
                        "[fldPricingWeightPenalty2], " &
                        "[fldPricingWeightPenalty3], " &
                        "[fldPricingWeightPenalty4], " &
                        "[fldPricingMinWeight5], " &
                        "[fldPricingMinWeightUnit5], " &
                        "[fldPricingWeightPenalty5], " &
                        "[fldPricingMaxWeight5], " &
                        "[fldPricingMaxWeightUnit5], " &
                        "[fldPricingMinWeight6], " &
                        "[fldPricingMinWeightUnit6], " &
                        "[fldPricingWeightPenalty6], " &
                        "[fldPricingMaxWeight6], " &
                        "[fldPricingMaxWeightUnit6], " &
                        "[fldPricingMinWeight7], " &
                        "[fldPricingMinWeightUnit7], " &
                        "[fldPricingWeightPenalty7], " &
                        "[fldPricingMaxWeight7], " &
                        "[fldPricingMaxWeightUnit7] " &
                    "FROM [Pricing]"

            ' There is one connection per call, disposed at End Using even if Fill throws.
            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Opening here means Fill finds the connection already open and leaves it open for
                ' the Close below.
                sqlConn.Open()

                ' The command has no parameters, because the query has no placeholders.
                Using sqlComm As New SqlCommand(strSQL, sqlConn)

                    ' This is the same 30-second limit as the other methods, and it matters most
                    ' here because this query reads the whole table.
                    sqlComm.CommandTimeout = 30

                    ' The adapter runs the unfiltered SELECT through sqlComm when Fill is called.
                    Using sqlDA As New SqlDataAdapter(sqlComm)
                        ' A fresh typed data set is created on each call, so two calls never share
                        ' rows.
                        GetDataSet = New clsDsPricing
                        ' The name "Pricing" picks the table inside the data set that receives the
                        ' rows. Fill creates a table by that name if the data set has none.
                        sqlDA.Fill(GetDataSet, "Pricing")
                    End Using

                End Using

                ' The connection is closed before End Using disposes it, and this line is skipped
                ' if an exception was thrown.
                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' The bare Throw keeps the abort's type and stack trace intact.
            Throw
        Catch ex As Exception
            ' The data-set methods use the prefix "clsDbPricing.GetDataSet" rather than
            ' "GetDataTable", which tells a reader of the message which family of methods failed.
            Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This returns all rows ordered by strOrderBy, which must be valid ORDER BY text as described
    ''' in GetDataTableLikeSort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDsPricing
        ' A call with only an order string, GetDataSetSort("..."), binds here rather than to the
        ' ParamArray overload. VB prefers the overload that needs no expanded array, and the
        ' result is the same, since an empty filter adds no WHERE clause.
        Try
            ' strSQL is built in one expression, because the only variable part is the ORDER BY
            ' text.
            Dim strSQL As String

            ' ORDER BY follows FROM [Pricing] directly, so every row is returned, sorted by the
            ' caller's terms.
            strSQL = "SELECT " &
                        "[fldPricingCode], " &
                        "[fldPricingName], " &
                        "[fldPricingMinWeight], " &
                        "[fldPricingMaxWeightUnit], " &
                        "[fldPricingMinFat], " &
                        "[fldPricingMinFatPenalty], " &
                        "[fldPricingMinWeightUnit], " &
                        "[fldPricingMSAPenalty], " &
                        "[fldPricingDentureThreshold], " &
                        "[fldPricingDentureThersholdPenalty], " &
                        "[fldPricingDentureThresholdUnit], " &
                        "[fldPricingDentureLevel1], " &
                        "[fldPricingDentureLevel1Penalty], " &
                        "[fldPricingDentureLevel2], " &
                        "[fldPricingDentureLevel2Penalty], " &
                        "[fldPricingMinWeight2], " &
                        "[fldPricingMaxWeight2], " &
                        "[fldPricingMinWeightUnit2], " &
                        "[fldPricingMaxWeightUnit2], " &
                        "[fldPricingFat1Min], " &
                        "[fldPricingFat1Penalty], " &
                        "[fldPricingFat2Penalty], " &
                        "[fldPricingFat1Max], " &
                        "[fldPricingFat2Max], " &
                        "[fldPricingFat2Min], " &
                        "[fldPricingFat3Min], " &
                        "[fldPricingFat3Max], " &
                        "[fldPricingFat3Penalty], " &
                        "[fldPricingFat4Min], " &
                        "[fldPricingFat4Max], " &
                        "[fldPricingFat4Penalty], " &
                        "[fldPricingFat5Min], " &
                        "[fldPricingFat5Max], " &
                        "[fldPricingFat5Penalty], " &
                        "[fldPricingMaxWeight], " &
                        "[fldPricingMinWeight3], " &
                        "[fldPricingMinWeightUnit3], " &
                        "[fldPricingMaxWeight3], " &
                        "[fldPricingMaxWeightUnit3], " &
                        "[fldPricingMinWeight4], " &
                        "[fldPricingMinWeightUnit4], " &
                        "[fldPricingMaxWeightUnit4], " &
                        "[fldPricingMaxWeight4], " &
                        "[fldPricingWeightPenalty], " &
                        "[fldPricingWeightPenalty2], " &
                        "[fldPricingWeightPenalty3], " &
                        "[fldPricingWeightPenalty4], " &
                        "[fldPricingMinWeight5], " &
                        "[fldPricingMinWeightUnit5], " &
                        "[fldPricingWeightPenalty5], " &
                        "[fldPricingMaxWeight5], " &
                        "[fldPricingMaxWeightUnit5], " &
                        "[fldPricingMinWeight6], " &
                        "[fldPricingMinWeightUnit6], " &
                        "[fldPricingWeightPenalty6], " &
                        "[fldPricingMaxWeight6], " &
                        "[fldPricingMaxWeightUnit6], " &
                        "[fldPricingMinWeight7], " &
                        "[fldPricingMinWeightUnit7], " &
                        "[fldPricingWeightPenalty7], " &
                        "[fldPricingMaxWeight7], " &
                        "[fldPricingMaxWeightUnit7] " &
                    "FROM [Pricing]" &
                    " ORDER BY " & OrderByTerm(strOrderBy)

            ' There is one connection per call, disposed at End Using.
            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Connection failures raise here and are wrapped by the Catch below.
                sqlConn.Open()

                ' The command carries no parameters, because this query has no placeholders.
                Using sqlComm As New SqlCommand(strSQL, sqlConn)

                    ' This is the same 30-second limit as the other methods.
                    sqlComm.CommandTimeout = 30

                    ' The adapter runs the sorted SELECT through sqlComm.
                    Using sqlDA As New SqlDataAdapter(sqlComm)
                        ' A fresh data set is created on each call, and the return value is set
                        ' only here.
                        GetDataSetSort = New clsDsPricing
                        ' Rows go into the table named "Pricing", the same name every data-set
                        ' method uses, so callers find the rows under one name whichever overload
                        ' they call.
                        sqlDA.Fill(GetDataSetSort, "Pricing")
                    End Using

                End Using

                ' The connection is closed before End Using disposes it, and this line is skipped
                ' on an exception.
                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' The bare Throw keeps the original type and stack trace.
            Throw
        Catch ex As Exception
            ' This message is identical to the one in the other data-set methods, so the stack
            ' trace identifies this overload.
            Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This is the exact-match filter. Unlike in the Like methods, String values are compared with
    ''' "=" here, so % and _ are matched literally.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsPricing
        ' An explicit empty array, such as New SqlParameter() {}, binds here and adds no
        ' conditions, so it returns every row just as the parameterless overload does.
        Try
            ' strSQL is the SELECT below, with an optional WHERE and no ORDER BY.
            Dim strSQL As String
            ' sqlPrm is the loop variable for the parameter array.
            Dim sqlPrm As SqlParameter
            ' lstWhere collects one "=" condition per parameter, in the order the caller passed
            ' them.
            Dim lstWhere As New List(Of String)

            ' The column list is the same as in the other methods, so a data set filled here has
            ' the same shape as one filled by GetDataSetLike or GetDataSetSort.
            strSQL = "SELECT " &
                        "[fldPricingCode], " &
                        "[fldPricingName], " &
                        "[fldPricingMinWeight], " &
                        "[fldPricingMaxWeightUnit], " &
                        "[fldPricingMinFat], " &
                        "[fldPricingMinFatPenalty], " &
                        "[fldPricingMinWeightUnit], " &
                        "[fldPricingMSAPenalty], " &
                        "[fldPricingDentureThreshold], " &
                        "[fldPricingDentureThersholdPenalty], " &
                        "[fldPricingDentureThresholdUnit], " &
                        "[fldPricingDentureLevel1], " &
                        "[fldPricingDentureLevel1Penalty], " &
                        "[fldPricingDentureLevel2], " &
                        "[fldPricingDentureLevel2Penalty], " &
                        "[fldPricingMinWeight2], " &
                        "[fldPricingMaxWeight2], " &
                        "[fldPricingMinWeightUnit2], " &
                        "[fldPricingMaxWeightUnit2], " &
                        "[fldPricingFat1Min], " &
                        "[fldPricingFat1Penalty], " &
                        "[fldPricingFat2Penalty], " &
                        "[fldPricingFat1Max], " &
                        "[fldPricingFat2Max], " &
                        "[fldPricingFat2Min], " &
                        "[fldPricingFat3Min], " &
                        "[fldPricingFat3Max], " &
                        "[fldPricingFat3Penalty], " &
                        "[fldPricingFat4Min], " &
                        "[fldPricingFat4Max], " &
                        "[fldPricingFat4Penalty], " &
                        "[fldPricingFat5Min], " &
                        "[fldPricingFat5Max], " &
                        "[fldPricingFat5Penalty], " &
                        "[fldPricingMaxWeight], " &
                        "[fldPricingMinWeight3], " &
                        "[fldPricingMinWeightUnit3], " &
                        "[fldPricingMaxWeight3], " &
                        "[fldPricingMaxWeightUnit3], " &
                        "[fldPricingMinWeight4], " &
                        "[fldPricingMinWeightUnit4], " &
                        "[fldPricingMaxWeightUnit4], " &
                        "[fldPricingMaxWeight4], " &
                        "[fldPricingWeightPenalty], " &
                        "[fldPricingWeightPenalty2], " &
                        "[fldPricingWeightPenalty3], " &
                        "[fldPricingWeightPenalty4], " &
                        "[fldPricingMinWeight5], " &
                        "[fldPricingMinWeightUnit5], " &
                        "[fldPricingWeightPenalty5], " &
                        "[fldPricingMaxWeight5], " &
                        "[fldPricingMaxWeightUnit5], " &
                        "[fldPricingMinWeight6], " &
                        "[fldPricingMinWeightUnit6], " &
                        "[fldPricingWeightPenalty6], " &
                        "[fldPricingMaxWeight6], " &
                        "[fldPricingMaxWeightUnit6], " &
                        "[fldPricingMinWeight7], " &
                        "[fldPricingMinWeightUnit7], " &
                        "[fldPricingWeightPenalty7], " &
                        "[fldPricingMaxWeight7], " &
                        "[fldPricingMaxWeightUnit7] " &
                    "FROM [Pricing]"
            ' Each parameter is checked and turned into a condition before any connection opens,
            ' so a bad name in the second parameter fails without any database work.
            For Each sqlPrm In aspParams
                ' The '@' rule from GetDataTableLikeSort applies here too, because the name is
                ' used both as the column and as the placeholder.
                If Not sqlPrm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlPrm.ParameterName)

                ' Every parameter becomes "=", whatever the type of its value. For example,
                ' @fldPricingName with "Heavy%" matches only a name that is literally Heavy%,
                ' where GetDataSetLike would match every name starting with Heavy.
                lstWhere.Add("[" & sqlPrm.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlPrm.ParameterName)
            Next    'sqlPrm
            ' Conditions are joined with AND. Two parameters with the same name produce two
            ' conditions on one placeholder, and SQL Server rejects the batch because that name is
            ' declared twice.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' There is one connection per call, disposed at End Using.
            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' The connection is opened before the parameters are attached, so a connection
                ' failure leaves the caller's SqlParameter objects unattached to any command.
                sqlConn.Open()

                ' The command text now holds a placeholder for each condition, and AddRange below
                ' supplies the matching values.
                Using sqlComm As New SqlCommand(strSQL, sqlConn)

                    ' This is the same 30-second limit as the other methods.
                    sqlComm.CommandTimeout = 30
                    ' As in GetDataTableLikeSort, each SqlParameter object can be added to only
                    ' one command, so callers pass fresh objects per call.
                    sqlComm.Parameters.AddRange(aspParams)

                    ' The adapter reads through sqlComm with all the caller's parameters attached.
                    Using sqlDA As New SqlDataAdapter(sqlComm)
                        ' A fresh data set is created on each call, and the return value is set
                        ' only here.
                        GetDataSet = New clsDsPricing
                        ' Rows that pass every "=" condition go into the "Pricing" table of the
                        ' data set.
                        sqlDA.Fill(GetDataSet, "Pricing")
                    End Using

                End Using

                ' The connection is closed before End Using disposes it, and this line is skipped
                ' if an exception was thrown.
                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' The bare Throw keeps the abort's original type and stack trace.
            Throw
        Catch ex As Exception
            ' This uses the same "GetDataSet" prefix as the other data-set methods, so the
            ' original cause sits in InnerException.
            Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This combines the exact-match filter of GetDataSet with a caller-supplied order. The same
    ''' '@' and parameter-reuse rules as in GetDataTableLikeSort apply.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricing
        ' A call with only strOrderBy binds to the single-argument overload instead, with the same
        ' result, since an empty array adds no WHERE clause.
        Try
            ' strSQL gets the SELECT, then an optional WHERE, then the ORDER BY, in that order.
            Dim strSQL As String
            ' sqlPrm is the loop variable for the parameter array.
            Dim sqlPrm As SqlParameter
            ' lstWhere collects one "=" condition per parameter, in the order the caller passed
            ' them.
            Dim lstWhere As New List(Of String)

            ' The column list matches the other methods, so sorted and unsorted results have the
            ' same shape.
            strSQL = "SELECT " &
                        "[fldPricingCode], " &
                        "[fldPricingName], " &
                        "[fldPricingMinWeight], " &
                        "[fldPricingMaxWeightUnit], " &
                        "[fldPricingMinFat], " &
                        "[fldPricingMinFatPenalty], " &
                        "[fldPricingMinWeightUnit], " &
                        "[fldPricingMSAPenalty], " &
                        "[fldPricingDentureThreshold], " &
                        "[fldPricingDentureThersholdPenalty], " &
                        "[fldPricingDentureThresholdUnit], " &
                        "[fldPricingDentureLevel1], " &
                        "[fldPricingDentureLevel1Penalty], " &
                        "[fldPricingDentureLevel2], " &
                        "[fldPricingDentureLevel2Penalty], " &
                        "[fldPricingMinWeight2], " &
                        "[fldPricingMaxWeight2], " &
                        "[fldPricingMinWeightUnit2], " &
                        "[fldPricingMaxWeightUnit2], " &
                        "[fldPricingFat1Min], " &
                        "[fldPricingFat1Penalty], " &
                        "[fldPricingFat2Penalty], " &
                        "[fldPricingFat1Max], " &
                        "[fldPricingFat2Max], " &
                        "[fldPricingFat2Min], " &
                        "[fldPricingFat3Min], " &
                        "[fldPricingFat3Max], " &
                        "[fldPricingFat3Penalty], " &
                        "[fldPricingFat4Min], " &
                        "[fldPricingFat4Max], " &
                        "[fldPricingFat4Penalty], " &
                        "[fldPricingFat5Min], " &
                        "[fldPricingFat5Max], " &
                        "[fldPricingFat5Penalty], " &
                        "[fldPricingMaxWeight], " &
                        "[fldPricingMinWeight3], " &
                        "[fldPricingMinWeightUnit3], " &
                        "[fldPricingMaxWeight3], " &
                        "[fldPricingMaxWeightUnit3], " &
                        "[fldPricingMinWeight4], " &
                        "[fldPricingMinWeightUnit4], " &
                        "[fldPricingMaxWeightUnit4], " &
                        "[fldPricingMaxWeight4], " &
                        "[fldPricingWeightPenalty], " &
                        "[fldPricingWeightPenalty2], " &
                        "[fldPricingWeightPenalty3], " &
                        "[fldPricingWeightPenalty4], " &
                        "[fldPricingMinWeight5], " &
                        "[fldPricingMinWeightUnit5], " &
                        "[fldPricingWeightPenalty5], " &
                        "[fldPricingMaxWeight5], " &
                        "[fldPricingMaxWeightUnit5], " &
                        "[fldPricingMinWeight6], " &
                        "[fldPricingMinWeightUnit6], " &
                        "[fldPricingWeightPenalty6], " &
                        "[fldPricingMaxWeight6], " &
                        "[fldPricingMaxWeightUnit6], " &
                        "[fldPricingMinWeight7], " &
                        "[fldPricingMinWeightUnit7], " &
                        "[fldPricingWeightPenalty7], " &
                        "[fldPricingMaxWeight7], " &
                        "[fldPricingMaxWeightUnit7] " &
                    "FROM [Pricing]"
            ' Every parameter is checked and converted before the connection opens.
            For Each sqlPrm In aspParams
                ' A name without '@' stops the whole call here, even if earlier parameters were
                ' valid.
                If Not sqlPrm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlPrm.ParameterName)

                ' As in GetDataSet, this is an exact "=" whatever the value type, so % and _ in a
                ' String are not wildcards here.
                lstWhere.Add("[" & sqlPrm.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlPrm.ParameterName)
            Next    'sqlPrm
            ' For example, @fldPricingCode = "A1" gives "FROM [Pricing] WHERE [fldPricingCode] =
            ' @fldPricingCode", and the ORDER BY is added after it.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' ORDER BY is appended after the WHERE clause because SQL requires it to come last.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' There is one connection per call, disposed at End Using.
            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Connection failures raise here and are wrapped by the Catch below.
                sqlConn.Open()

                ' The command text includes the WHERE and the ORDER BY, and only the values remain
                ' to be attached.
                Using sqlComm As New SqlCommand(strSQL, sqlConn)

                    ' This is the same 30-second limit as the other methods.
                    sqlComm.CommandTimeout = 30
                    ' The caller's parameter objects are attached here and stay with this command
                    ' after the call.
                    sqlComm.Parameters.AddRange(aspParams)

                    ' The adapter runs the filtered, sorted SELECT through sqlComm.
                    Using sqlDA As New SqlDataAdapter(sqlComm)
                        ' A fresh data set is created on each call, and the return value is set
                        ' only here.
                        GetDataSetSort = New clsDsPricing
                        ' Fill adds rows to the "Pricing" table in the order the ORDER BY gives.
                        sqlDA.Fill(GetDataSetSort, "Pricing")
                    End Using

                End Using

                ' The connection is closed before End Using disposes it, and this line is skipped
                ' on an exception.
                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' The bare Throw keeps the original type and stack trace.
            Throw
        Catch ex As Exception
            ' This message matches the other data-set methods, so the stack trace shows that this
            ' overload failed.
            Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This is the pattern filter into a data set. It has no ORDER BY, so the order of the rows is
    ''' whatever SQL Server returns.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPricing
        ' This is the data-set counterpart of GetDataTableLikeSort without the sort. With an empty
        ' array it returns every row, just as GetDataSet does.
        Try
            ' strSQL gets the SELECT and an optional WHERE, and never an ORDER BY.
            Dim strSQL As String
            ' sqlPrm is the loop variable for the parameter array.
            Dim sqlPrm As SqlParameter
            ' lstWhere collects one LIKE or "=" condition per parameter, in the order the caller
            ' passed them.
            Dim lstWhere As New List(Of String)

            ' The column list matches the other methods, so pattern results have the same shape as
            ' exact-match results.
            strSQL = "SELECT " &
                        "[fldPricingCode], " &
                        "[fldPricingName], " &
                        "[fldPricingMinWeight], " &
                        "[fldPricingMaxWeightUnit], " &
                        "[fldPricingMinFat], " &
                        "[fldPricingMinFatPenalty], " &
                        "[fldPricingMinWeightUnit], " &
                        "[fldPricingMSAPenalty], " &
                        "[fldPricingDentureThreshold], " &
                        "[fldPricingDentureThersholdPenalty], " &
                        "[fldPricingDentureThresholdUnit], " &
                        "[fldPricingDentureLevel1], " &
                        "[fldPricingDentureLevel1Penalty], " &
                        "[fldPricingDentureLevel2], " &
                        "[fldPricingDentureLevel2Penalty], " &
                        "[fldPricingMinWeight2], " &
                        "[fldPricingMaxWeight2], " &
                        "[fldPricingMinWeightUnit2], " &
                        "[fldPricingMaxWeightUnit2], " &
                        "[fldPricingFat1Min], " &
                        "[fldPricingFat1Penalty], " &
                        "[fldPricingFat2Penalty], " &
                        "[fldPricingFat1Max], " &
                        "[fldPricingFat2Max], " &
                        "[fldPricingFat2Min], " &
                        "[fldPricingFat3Min], " &
                        "[fldPricingFat3Max], " &
                        "[fldPricingFat3Penalty], " &
                        "[fldPricingFat4Min], " &
                        "[fldPricingFat4Max], " &
                        "[fldPricingFat4Penalty], " &
                        "[fldPricingFat5Min], " &
                        "[fldPricingFat5Max], " &
                        "[fldPricingFat5Penalty], " &
                        "[fldPricingMaxWeight], " &
                        "[fldPricingMinWeight3], " &
                        "[fldPricingMinWeightUnit3], " &
                        "[fldPricingMaxWeight3], " &
                        "[fldPricingMaxWeightUnit3], " &
                        "[fldPricingMinWeight4], " &
                        "[fldPricingMinWeightUnit4], " &
                        "[fldPricingMaxWeightUnit4], " &
                        "[fldPricingMaxWeight4], " &
                        "[fldPricingWeightPenalty], " &
                        "[fldPricingWeightPenalty2], " &
                        "[fldPricingWeightPenalty3], " &
                        "[fldPricingWeightPenalty4], " &
                        "[fldPricingMinWeight5], " &
                        "[fldPricingMinWeightUnit5], " &
                        "[fldPricingWeightPenalty5], " &
                        "[fldPricingMaxWeight5], " &
                        "[fldPricingMaxWeightUnit5], " &
                        "[fldPricingMinWeight6], " &
                        "[fldPricingMinWeightUnit6], " &
                        "[fldPricingWeightPenalty6], " &
                        "[fldPricingMaxWeight6], " &
                        "[fldPricingMaxWeightUnit6], " &
                        "[fldPricingMinWeight7], " &
                        "[fldPricingMinWeightUnit7], " &
                        "[fldPricingWeightPenalty7], " &
                        "[fldPricingMaxWeight7], " &
                        "[fldPricingMaxWeightUnit7] " &
                    "FROM [Pricing]"
            ' Each parameter is checked and converted before any connection opens.
            For Each sqlPrm In aspParams
                ' A name without '@' stops the call here, before any condition is used.
                If Not sqlPrm.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlPrm.ParameterName)

                ' As in GetDataTableLikeSort, a String value is a LIKE pattern and anything else
                ' is compared with "=".
                If TypeOf sqlPrm.Value Is String Then
                    ' For example, @fldPricingCode with "A_" gives "[fldPricingCode] LIKE
                    ' @fldPricingCode" and matches any two-character code starting with A.
                    lstWhere.Add("[" & sqlPrm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlPrm.ParameterName)
                Else
                    ' A non-string value, such as a number, gives an exact comparison, for example
                    ' "[fldPricingMinFat] = @fldPricingMinFat".
                    lstWhere.Add("[" & sqlPrm.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlPrm.ParameterName)
                End If
            Next    'sqlPrm
            ' Conditions are joined with AND, so a row must match every pattern and every exact
            ' value.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' There is one connection per call, disposed at End Using.
            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Connection failures raise here and are wrapped by the Catch below.
                sqlConn.Open()

                ' The command text holds a placeholder for each condition built above.
                Using sqlComm As New SqlCommand(strSQL, sqlConn)

                    ' This is the same 30-second limit as the other methods, and it matters when a
                    ' leading % pattern makes the server read every row.
                    sqlComm.CommandTimeout = 30
                    ' The caller's parameter objects are attached here, so the reuse rule from
                    ' GetDataTableLikeSort applies.
                    sqlComm.Parameters.AddRange(aspParams)

                    ' The adapter runs the pattern SELECT through sqlComm.
                    Using sqlDA As New SqlDataAdapter(sqlComm)
                        ' A fresh data set is created on each call, and the return value is set
                        ' only here.
                        GetDataSetLike = New clsDsPricing
                        ' Matching rows go into the data set's "Pricing" table, the same name
                        ' every data-set method uses.
                        sqlDA.Fill(GetDataSetLike, "Pricing")
                    End Using

                End Using

                ' The connection is closed before End Using disposes it, and this line is skipped
                ' if an exception was thrown.
                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' The bare Throw keeps the abort's original type and stack trace.
            Throw
        Catch ex As Exception
            ' All four data-set methods share the "clsDbPricing.GetDataSet" prefix, so the stack
            ' trace in the wrapped exception identifies GetDataSetLike.
            Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
        End Try
    End Function

End Class
