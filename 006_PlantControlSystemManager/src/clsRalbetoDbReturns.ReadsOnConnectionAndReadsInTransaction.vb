Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbReturns

#Region " Methods "

    ''' <summary>
    ''' Checks that an order by clause only holds column names, each optionally followed by
    ''' the "ASC" or "DESC" keywords, separated by commas.
    ''' </summary>
    Private Shared Sub CheckReturnsOrderBy(ByVal strOrderBy As String)
        ' Accepts one or more column names separated by commas. Each name may be wrapped in square
        ' brackets and may be followed by ASC or DESC. Names must start with a letter or
        ' underscore, so ordinal positions such as "1", expressions, functions and any other SQL
        ' text fail. For example, "[TimeStamp] DESC, ReturnID asc" passes, while "ReturnID; SELECT
        ' 1" and "ReturnID DESC, " fail. Names are not checked against the Returns columns, so an
        ' unknown column passes here and only fails when SQL Server runs the query.
        Const strOrderByPattern As String = "^\s*\[?[A-Za-z_][A-Za-z0-9_]*\]?(\s+(ASC|DESC))?\s*(,\s*\[?[A-Za-z_][A-Za-z0-9_]*\]?(\s+(ASC|DESC))?\s*)*$"
        ' Nothing is turned into an empty string, and an empty or whitespace-only clause does not
        ' match the pattern. Every Sort function therefore needs a non-empty order by. IgnoreCase
        ' lets "asc" and "Desc" through as well as the upper case keywords.
        If Not Regex.IsMatch(If(strOrderBy, ""), strOrderByPattern, RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause.")
        End If
    End Sub

    #Region " GetDataSet "

    ''' <summary>
    ''' Returns a <b>clsRalbetoDsReturns</b> object filled with the data from the <c>Returns</c> table
    ''' satisfying the specified parameters.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A <b>SqlConnection</b> object to be used to execute the query. If the connection is already
    ''' open, it will remain open. If it was closed, it will be reclosed.
    ''' </param>
    ''' <param name="strOrderBy">
    ''' The order by clause for the query, excluding the <c>ORDER BY</c> keywords.
    ''' </param>
    ''' <returns>
    ''' If aspParams matched records in the <c>Returns</c> table, then the returned
    ''' <b>clsRalbetoDsReturns</b> object will contain the matching <b>clsRalbetoDrReturns</b> rows.
    ''' Otherwise, the returned <b>clsRalbetoDsReturns</b> object will be empty.
    ''' </returns>
    ''' <remarks>
    ''' This function differs from the GetRecord, GetRecordLike and GetDataSet functions in that
    ''' it returns an ordered list of records if multiple records match the query criteria.
    ''' <para>
    ''' If any parameter values are strings, and there is a '%' at either the beginning or end
    ''' of the string, then a LIKE query is created which compares only the portion of the column
    ''' value before or after the '%' wildcard character, respectively. If there is no '%' wildcard
    ''' character specified in the string, then the value is compared exactly as it is.
    ''' </para>
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsReturns

        ' The column list is fixed and is the same in every query of this class. The sorted and
        ' filtered variants only append a WHERE and an ORDER BY clause to it.
        const strSqlSelect As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"

        Try
            ' Run the query
            Dim strSql As String = strSqlSelect
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter in aspParams
                ' The column name is taken from the parameter name, so each parameter must be
                ' named after a Returns column with a leading '@'. For example, "@VehicleID"
                ' becomes "[VehicleID] = @VehicleID". The first bad name stops the whole call
                ' before any query runs.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a value of type String gives a LIKE comparison, and that string is the
                ' pattern itself, so any wildcard in it takes effect. A string with no wildcard
                ' behaves like an equality test. Every other value type, including DBNull.Value,
                ' gives an "=" comparison.
                If TypeOf spParam.Value Is String Then
                    ' Create a LIKE expression
                    astrWhere.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Create a direct equality expression
                    astrWhere.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE clause and every row of Returns is returned.
            ' Several parameters are joined with AND. For example, "@VehicleID" = 5 and
            ' "@InvoiceNo" = "A1%" give "WHERE [VehicleID] = @VehicleID AND [InvoiceNo] LIKE
            ' @InvoiceNo".
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' This check has to come before the clause is appended, since strOrderBy goes into the
            ' command text unchanged. It runs inside the Try, so the catch below rewraps its
            ' exception and callers see "Invalid ORDER BY clause." after the "Error retrieving
            ' data" prefix rather than on its own.
            CheckReturnsOrderBy(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy

            Using scmDataAccess As New SqlCommand(strSql, scConnection)
                ' Fifteen seconds instead of the 30-second SqlCommand default. A query that runs
                ' longer raises a SqlException, which the catch below wraps.
                scmDataAccess.CommandTimeout = 15
                ' The caller's own SqlParameter objects are added to this command. A SqlParameter
                ' can belong to only one parameter collection, so the same objects can't be passed
                ' to a second call unless they are removed from this command's collection first.
                scmDataAccess.Parameters.AddRange(aspParams)
                Using sdaDataAccess As New SqlDataAdapter(scmDataAccess)

                    ' Fill a new data set object and return it
                    GetDataSetLikeSort = New clsRalbetoDsReturns
                    ' Rows go into the data set's table named "Returns"; if the data set has no
                    ' table by that name, Fill adds one. Fill opens a closed connection and closes
                    ' it again afterwards, and leaves an already open connection open.
                    sdaDataAccess.Fill(GetDataSetLikeSort, "Returns")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' A ThreadAbortException is passed on unchanged rather than wrapped, so callers
            ' further up still see a thread abort.
            Throw
        Catch ex As Exception
            ' Every other failure surfaces as an ApplicationException whose InnerException holds
            ' the original. This includes SQL errors, timeouts, the parameter name check and the
            ' order by check.
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataSet: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <b>clsRalbetoDsReturns</b> object filled with the data from the <c>Returns</c> table
    ''' with the matching <c>ReturnID</c> value. If no match is found then the returned data set will
    ''' contain no <b>clsRalbetoDrReturns</b> rows.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A <b>SqlConnection</b> object to be used to execute the query. If the connection is already
    ''' open, it will remain open. If it was closed, it will be reclosed.
    ''' </param>
    ''' <param name="intReturnID">
    ''' An <c>Integer</c> value representing the <c>Returns.ReturnID</c> value to match.
    ''' </param>
    ''' <returns>
    ''' If intReturnID is specified and matched a record in the <c>Returns</c> table, then the
    ''' returned <b>clsRalbetoDsReturns</b> object will contain a single <b>clsRalbetoDrReturns</b> row.
    ''' Otherwise, the returned <b>clsRalbetoDsReturns</b> object will be empty.
    ''' </returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intReturnID As Integer) As clsRalbetoDsReturns

        ' A single condition on ReturnID. AddWithValue with an Integer sends it as an int
        ' parameter, so no conversion happens on the server side.
        const strSqlSelect As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] WHERE [ReturnID] = @ReturnID"

        Try
            ' Run the query
            Using scmDataAccess As New SqlCommand(strSqlSelect, scConnection)
                scmDataAccess.CommandTimeout = 15
                scmDataAccess.Parameters.AddWithValue("@ReturnID", intReturnID)
                Using sdaDataAccess As New SqlDataAdapter(scmDataAccess)

                    ' Fill a new data set object and return it
                    GetDataSet = New clsRalbetoDsReturns
                    sdaDataAccess.Fill(GetDataSet, "Returns")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataSet: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <b>clsRalbetoDsReturns</b> object filled with the data from the <c>Returns</c> table
    ''' with the matching <c>ReturnID</c> value. If no match is found then the returned data set will
    ''' contain no <b>clsRalbetoDrReturns</b> rows.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A <b>SqlConnection</b> object to be used to execute the query. If the connection is already
    ''' open, it will remain open. If it was closed, it will be reclosed.
    ''' </param>
    ''' <param name="intReturnID">
    ''' An <c>Integer</c> value representing the <c>Returns.ReturnID</c> value to match.
    ''' </param>
    ''' <param name="strOrderBy">
    ''' The order by clause for the query, excluding the <c>ORDER BY</c> keywords.
    ''' </param>
    ''' <returns>
    ''' If intReturnID is specified and matched a record in the <c>Returns</c> table, then the
    ''' returned <b>clsRalbetoDsReturns</b> object will contain a single <b>clsRalbetoDrReturns</b> row.
    ''' Otherwise, the returned <b>clsRalbetoDsReturns</b> object will be empty.
    ''' </returns>
    ''' <remarks>
    ''' This function differs from the associated GetDataSet function in that it allows the results
    ''' to be sorted.
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intReturnID As Integer) As clsRalbetoDsReturns

        ' The text ends in "ORDER BY " on purpose; strOrderBy is appended directly after it once
        ' it has passed the check.
        Const strSqlReturnID As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] WHERE [ReturnID] = @ReturnID ORDER BY "

        Try
            ' Checked before the command is built, because strOrderBy is appended to the text
            ' unchanged. A failure here is rewrapped by the catch below.
            CheckReturnsOrderBy(strOrderBy)
            ' Run the query
            Using scmDataAccess As New SqlCommand(strSqlReturnID & strOrderBy, scConnection)
                scmDataAccess.CommandTimeout = 15
                scmDataAccess.Parameters.AddWithValue("@ReturnID", intReturnID)
                Using sdaDataAccess As New SqlDataAdapter(scmDataAccess)

                    ' Fill a new data set object and return it
                    GetDataSetSort = New clsRalbetoDsReturns
                    sdaDataAccess.Fill(GetDataSetSort, "Returns")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataSet: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Function

    #End Region

    #Region " GetRecord "

    ''' <summary>
    ''' Returns a <b>clsRalbetoDsReturns</b> object filled with the data from the <c>Returns</c> table
    ''' with the matching <c>ReturnID</c> value. If no match is found then the returned data set will
    ''' contain no <b>clsRalbetoDrReturns</b> rows.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A <b>SqlConnection</b> object to be used to execute the query. If the connection is already
    ''' open, it will remain open. If it was closed, it will be reclosed.
    ''' </param>
    ''' <param name="intReturnID">
    ''' An <c>Integer</c> value representing the <c>Returns.ReturnID</c> value to match.
    ''' </param>
    ''' <returns>
    ''' If intReturnID is specified and matched a record in the <c>Returns</c> table, then the
    ''' returned <b>clsRalbetoDsReturns</b> object will contain a single <b>clsRalbetoDrReturns</b> row.
    ''' Otherwise, the returned <b>clsRalbetoDsReturns</b> object will be empty.
    ''' </returns>
    ''' <remarks>
    ''' This function differs from the GetDataSet function in name only. It runs the same query
    ''' as GetDataSet, which should create the exact same result. The GetRecord function does not
    ''' exist to support LIKE comparisons, unlike the GetRecordLike function.
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intReturnID As Integer) As clsRalbetoDsReturns

        ' This query text and its parameter are the same as in GetDataSet(scConnection,
        ' intReturnID), so both return the same rows.
        const strSqlReturnID As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] WHERE [ReturnID] = @ReturnID"

        Try
            ' Run the query
            Using scmDataAccess As New SqlCommand(strSqlReturnID, scConnection)
                scmDataAccess.CommandTimeout = 15
                scmDataAccess.Parameters.AddWithValue("@ReturnID", intReturnID)
                Using sdaDataAccess As New SqlDataAdapter(scmDataAccess)

                    ' Fill a new data set object and return it
                    GetRecord = New clsRalbetoDsReturns
                    sdaDataAccess.Fill(GetRecord, "Returns")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetRecord: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <b>clsRalbetoDsReturns</b> object filled with the data from the <c>Returns</c> table
    ''' satisfying the specified parameters. If no match is found then the returned data set will
    ''' contain no <b>clsRalbetoDrReturns</b> rows.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A <b>SqlConnection</b> object to be used to execute the query. If the connection is already
    ''' open, it will remain open. If it was closed, it will be re-closed.
    ''' </param>
    ''' <param name="aspParams">
    ''' A comma-delimited list of <b>SqlParameter</b> objects containing the fields to match, and the
    ''' values for which to match.
    ''' </param>
    ''' <returns> 
    ''' If aspParams is not empty and matched a record in the <c>Returns</c> table, then the
    ''' returned <b>clsRalbetoDsReturns</b> object will contain a single <b>clsRalbetoDrReturns</b> row.
    ''' Otherwise, the returned <b>clsRalbetoDsReturns</b> object will be empty.
    ''' </returns>
    ''' <remarks>
    ''' The SqlParameter objects must use exact match comparisons for all fields. This is
    ''' different from the associated GetRecordLike function, which allows LIKE comparisons to
    ''' be created.
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsReturns

        ' Unlike the Like functions, every parameter is compared with "=", strings included, so a
        ' '%' in a string value is matched as a literal character.
        const strSqlSelect As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"

        Try
            ' Run the query
            Dim strSql As String = strSqlSelect
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter in aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scmDataAccess As New SqlCommand(strSql, scConnection)
                scmDataAccess.CommandTimeout = 15
                scmDataAccess.Parameters.AddRange(aspParams)
                Using sdaDataAccess As New SqlDataAdapter(scmDataAccess)

                    ' Fill a new data set object and return it
                    GetRecord = New clsRalbetoDsReturns
                    sdaDataAccess.Fill(GetRecord, "Returns")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetRecord: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <b>clsRalbetoDsReturns</b> object filled with the data from the <c>Returns</c> table
    ''' satisfying the specified parameters. If no match is found then the returned data set will
    ''' contain no <b>clsRalbetoDrReturns</b> rows.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A <b>SqlConnection</b> object to be used to execute the query. If the connection is already
    ''' open, it will remain open. If it was closed, it will be re-closed.
    ''' </param>
    ''' <param name="aspParams">
    ''' A comma-delimited list of <b>SqlParameter</b> objects containing the fields to match, and the
    ''' values for which to match.
    ''' </param>
    ''' <returns>
    ''' If aspParams is not empty and matched a record in the <c>Returns</c> table, then the
    ''' returned <b>clsRalbetoDsReturns</b> object will contain a single <b>clsRalbetoDrReturns</b> row.
    ''' Otherwise, the returned <b>clsRalbetoDsReturns</b> object will be empty.
    ''' </returns>
    ''' <remarks>
    ''' If any parameter values are strings, and there is a '%' at either the beginning or end
    ''' of the string, then a LIKE query is created which compares only the portion of the column
    ''' value before or after the '%' wildcard character, respectively. If there is no '%' wildcard
    ''' character specified in the string, then the value is compared exactly as it is.
    ''' </remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsReturns

        ' The same query building as GetRecord, except that String values are compared with LIKE
        ' instead of "=".
        const strSqlSelect As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"

        Try
            ' Run the query
            Dim strSql As String = strSqlSelect
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter in aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' Create a LIKE expression
                    astrWhere.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Create a direct equality expression
                    astrWhere.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scmDataAccess As New SqlCommand(strSql, scConnection)
                scmDataAccess.CommandTimeout = 15
                scmDataAccess.Parameters.AddRange(aspParams)
                Using sdaDataAccess As New SqlDataAdapter(scmDataAccess)

                    ' Fill a new data set object and return it
                    GetRecordLike = New clsRalbetoDsReturns
                    sdaDataAccess.Fill(GetRecordLike, "Returns")

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetRecord: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Function

    #End Region

    #Region " GetDataRow "

    ''' <summary>
    ''' Returns a single <b>clsRalbetoDbReturns.clsRalbetoDrReturns</b> object being the first row in
    ''' the "Returns" table. This is generally only useful when there is truly
    ''' only one row in the table.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A <b>SqlConnection</b> object to be used to execute the query. If the connection is already
    ''' open, it will remain open. If it was closed, it will be re-closed.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A <b>SqlTransaction</b> object, if any, under which the query is run.
    ''' </param>
    ''' <returns>
    ''' The first row in the "Returns" in a <b>clsRalbetoDbReturns.clsRalbetoDrReturns</b> object if
    ''' any rows are returned from the query. Otherwise, the <c>Nothing</c> keyword
    ''' is returned if the query doesn't match any rows.
    ''' </returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDrReturns

        ' There is no WHERE and no ORDER BY, so every row of Returns is read into dtData. Which
        ' row comes first is up to SQL Server, since without ORDER BY no order is guaranteed.
        const strSqlSelect As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"

        Try
            ' Run the query
            Using scmDataAccess As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                scmDataAccess.CommandTimeout = 15
                Using sdaDataAccess As New SqlDataAdapter(scmDataAccess)
                    Using dtData As New clsRalbetoDtReturns

                        sdaDataAccess.Fill(dtData)

                        If dtData.Rows.Count > 0 Then
                            ' The DirectCast holds only if clsRalbetoDtReturns creates its rows as
                            ' clsRalbetoDrReturns; if not, the InvalidCastException is wrapped like
                            ' any other failure. With no rows nothing is assigned, so the function
                            ' returns Nothing.
                            GetDataRow = DirectCast(dtData.Rows(0), clsRalbetoDrReturns)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataRow: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a single <b>clsRalbetoDbReturns.clsRalbetoDrReturns</b> object filled with the data from
    ''' the <c>Returns</c> table matching the specified parameters. If no match is found then the
    ''' returned data will contain no rows.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A <b>SqlConnection</b> object to be used to execute the query. If the connection is already
    ''' open, it will remain open. If it was closed, it will be re-closed.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A <b>SqlTransaction</b> object, if any, under which the query is run.
    ''' </param>
    ''' <param name="aspParams">
    ''' A comma-delimited list of <b>SqlParameter</b> objects containing the fields to match, and the
    ''' values for which to match.
    ''' </param>
    ''' <returns>
    ''' If any rows in the "Returns" table match the passed parameters, then the first row will
    ''' be returned in a <b>clsRalbetoDbReturns.clsRalbetoDrReturns</b> object. Otherwise, the
    ''' <c>Nothing</c> keyword is returned if the query doesn't match any rows.
    ''' </returns>
    ''' <remarks>
    ''' The SqlParameter objects must use exact match comparisons for all fields. This is
    ''' different from the associated GetDataRowLike function, which allows LIKE comparisons to
    ''' be created.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrReturns

        ' Every parameter is compared with "=", strings included. The exception for a parameter
        ' name without a leading '@' is wrapped by the catch below.
        const strSqlSelect As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"

        Try
            Dim strSql As String = strSqlSelect
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter in aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scmDataAccess As New SqlCommand(strSql, scConnection, stTransaction)
                scmDataAccess.CommandTimeout = 15
                scmDataAccess.Parameters.AddRange(aspParams)
                Using sdaDataAccess As New SqlDataAdapter(scmDataAccess)
                    Using dtData As New clsRalbetoDtReturns

                        sdaDataAccess.Fill(dtData)

                        If dtData.Rows.Count > 0 Then
                            ' All matching rows are read, but only the first is returned. Without
                            ' an ORDER BY, which of several matches comes first is not fixed.
                            GetDataRow = DirectCast(dtData.Rows(0), clsRalbetoDrReturns)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataRow: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a single <b>clsRalbetoDbReturns.clsRalbetoDrReturns</b> object filled with the data from
    ''' the <c>Returns</c> table matching the specified parameters. If no match is found then the
    ''' returned data will contain no rows.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A <b>SqlConnection</b> object to be used to execute the query. If the connection is already
    ''' open, it will remain open. If it was closed, it will be re-closed.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A <b>SqlTransaction</b> object, if any, under which the query is run.
    ''' </param>
    ''' <param name="aspParams">
    ''' A comma-delimited list of <b>SqlParameter</b> objects containing the fields to match, and the
    ''' values for which to match.
    ''' </param>
    ''' <returns>
    ''' If any rows in the "Returns" table match the passed parameters, then the first row will
    ''' be returned in a <b>clsRalbetoDbReturns.clsRalbetoDrReturns</b> object. Otherwise, the
    ''' <c>Nothing</c> keyword is returned if the query doesn't match any rows.
    ''' </returns>
    ''' <remarks>
    ''' If any parameter values are strings, and there is a '%' at either the beginning or end
    ''' of the string, then a LIKE query is created which compares only the portion of the column
    ''' value before or after the '%' wildcard character, respectively. If there is no '%' wildcard
    ''' character specified in the string, then the value is compared exactly as it is.
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrReturns

        ' The same query building as GetDataRow with parameters, except that String values are
        ' compared with LIKE instead of "=".
        const strSqlSelect As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"

        Try
            Dim strSql As String = strSqlSelect
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter in aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' Create a LIKE expression
                    astrWhere.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Create a direct equality expression
                    astrWhere.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scmDataAccess As New SqlCommand(strSql, scConnection, stTransaction)
                scmDataAccess.CommandTimeout = 15
                scmDataAccess.Parameters.AddRange(aspParams)
                Using sdaDataAccess As New SqlDataAdapter(scmDataAccess)
                    Using dtData As New clsRalbetoDtReturns

                        sdaDataAccess.Fill(dtData)

                        If dtData.Rows.Count > 0 Then
                            ' All matching rows are read and only the first is returned. With LIKE
                            ' patterns several rows often match, and without an ORDER BY which one
                            ' comes first is not fixed.
                            GetDataRowLike = DirectCast(dtData.Rows(0), clsRalbetoDrReturns)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataRow: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a single <b>clsRalbetoDbReturns.clsRalbetoDrReturns</b> object filled with the data from
    ''' the <c>Returns</c> table with the given parameter values. If no match is found then
    ''' the Returns will contain no rows.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A <b>SqlConnection</b> object to be used to execute the query. If the connection is already
    ''' open, it will remain open. If it was closed, it will be re-closed.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A <b>SqlTransaction</b> object, if any, under which the query is run.
    ''' </param>
    ''' <param name="intReturnID">
    ''' An <c>Integer</c> value representing the <c>Returns.ReturnID</c> value to match.
    ''' </param>
    ''' <returns>
    ''' If any rows in the "Returns" table match the passed parameters, then the first row will
    ''' be returned in a <b>clsRalbetoDbReturns.clsRalbetoDrReturns</b> object. Otherwise, the
    ''' <c>Nothing</c> keyword is returned if the query doesn't match any rows.
    ''' </returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intReturnID As Integer) As clsRalbetoDrReturns

        ' One condition on ReturnID. An Integer has no null value, so some ID is always sent and
        ' there is no "no filter" case.
        const strSqlReturnID As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] WHERE [ReturnID] = @ReturnID"

        Try
            ' Run the query
            Using scmDataAccess As New SqlCommand(strSqlReturnID, scConnection, stTransaction)
                scmDataAccess.CommandTimeout = 15
                scmDataAccess.Parameters.AddWithValue("@ReturnID", intReturnID)
                Using sdaDataAccess As New SqlDataAdapter(scmDataAccess)
                    Using dtData As New clsRalbetoDtReturns

                        sdaDataAccess.Fill(dtData)

                        If dtData.Rows.Count > 0 Then
                            ' With no row holding this ReturnID, nothing is assigned and the
                            ' function returns Nothing.
                            GetDataRow = DirectCast(dtData.Rows(0), clsRalbetoDrReturns)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataRow: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Function

#End Region

    #Region " GetDataTable "

    ''' <summary>
    ''' Returns a <b>clsRalbetoDbReturns.clsRalbetoDtReturns</b> object filled with the data from the <c>Returns</c> table.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A <b>SqlConnection</b> object to be used to execute the query. If the connection is already
    ''' open, it will remain open. If it was closed, it will be re-closed.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A <b>SqlTransaction</b> object, if any, under which the query is run.
    ''' </param>
    ''' <returns>
    ''' When matches are found for the given parameters, a <b>clsRalbetoDbReturns.clsRalbetoDtReturns</b> is
    ''' returned filled with the values from the matching records in the <c>Returns</c> table.
    ''' Otherwise, an empty Returns is returned.
    ''' </returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtReturns

        ' No WHERE clause, so every row of Returns is returned unsorted. An empty table means no
        ' rows, not a failure.
        const strSqlSelect As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"

        Try
            ' Run the query
            Using scmDataAccess As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                scmDataAccess.CommandTimeout = 15
                Using sdaDataAccess As New SqlDataAdapter(scmDataAccess)

                    ' Fill a new data set object and return it
                    GetDataTable = New clsRalbetoDtReturns()
                    ' Filling the typed table directly adds no table to any data set. The result
                    ' columns are matched to the table's columns by name.
                    sdaDataAccess.Fill(GetDataTable)

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <b>clsRalbetoDbReturns.clsRalbetoDtReturns</b> object filled with the data from the <c>Returns</c> table.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A <b>SqlConnection</b> object to be used to execute the query. If the connection is already
    ''' open, it will remain open. If it was closed, it will be re-closed.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A <b>SqlTransaction</b> object, if any, under which the query is run.
    ''' </param>
    ''' <param name="strOrderBy">
    ''' The order by clause for the query, excluding the "ORDER BY" keywords.
    ''' </param>
    ''' <returns>
    ''' When matches are found for the given parameters, a <b>clsRalbetoDbReturns.clsRalbetoDtReturns</b> is
    ''' returned filled with the values from the matching records in the <c>Returns</c> table.
    ''' Otherwise, an empty Returns is returned.
    ''' </returns>
    ''' <remarks>
    ''' This function is different from the GetDataTable function in that it provides an extra
    ''' string, strOrderBy, to specify the order of the results returned. This is an ORDER BY
    ''' clause which does not include the "ORDER BY" keywords at the start of the clause; instead,
    ''' it starts with the first column name to sort by, and can be a comma-delimited list of
    ''' column names. The "ASC" or "DESC" keywords can also be used to sort that column in
    ''' ascending or descending order, respectively.
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtReturns

        ' The text ends in "ORDER BY " on purpose, and strOrderBy follows it directly once
        ' checked. There is no WHERE clause, so every row is returned in the given order.
        Const strSqlSelect As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns] ORDER BY "


        Try
            ' Checked before the command text is put together, because strOrderBy is appended
            ' unchanged. A failure here is rewrapped by the catch below.
            CheckReturnsOrderBy(strOrderBy)
            ' Run the query
            Using scmDataAccess As New SqlCommand(strSqlSelect & strOrderBy, scConnection, stTransaction)
                scmDataAccess.CommandTimeout = 15
                Using sdaDataAccess As New SqlDataAdapter(scmDataAccess)

                    ' Fill a new data set object and return it
                    GetDataTableSort = New clsRalbetoDtReturns()
                    sdaDataAccess.Fill(GetDataTableSort)

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <b>clsRalbetoDbReturns.clsRalbetoDtReturns</b> object filled with the data from the
    ''' <c>Returns</c> table matching the specified parameters.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A <b>SqlConnection</b> object to be used to execute the query. If the connection is already
    ''' open, it will remain open. If it was closed, it will be re-closed.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A <b>SqlTransaction</b> object, if any, under which the query is run.
    ''' </param>
    ''' <param name="aspParams">
    ''' A comma-delimited list of <b>SqlParameter</b> objects containing the fields to match, and the
    ''' values for which to match.
    ''' </param>
    ''' <returns>
    ''' When matches are found for the given parameters, a <b>clsRalbetoDbReturns.clsRalbetoDtReturns</b> is
    ''' returned filled with the matching rows in the <c>Returns</c> table. Otherwise,
    ''' an empty Returns is returned.
    ''' </returns>
    ''' <remarks>
    ''' The SqlParameter objects must use exact match comparisons for all fields. This is
    ''' different from the associated GetDataTableLike function, which allows LIKE comparisons to
    ''' be created.
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtReturns

        ' Every parameter is compared with "=", strings included. With no parameters the whole
        ' Returns table is returned.
        const strSqlSelect As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"

        Try
            ' Run the query
            Dim strSql As String = strSqlSelect
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter in aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scmDataAccess As New SqlCommand(strSql, scConnection, stTransaction)
                scmDataAccess.CommandTimeout = 15
                scmDataAccess.Parameters.AddRange(aspParams)
                Using sdaDataAccess As New SqlDataAdapter(scmDataAccess)

                    ' Fill a new data set object and return it
                    GetDataTable = New clsRalbetoDtReturns()
                    sdaDataAccess.Fill(GetDataTable)

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <b>clsRalbetoDbReturns.clsRalbetoDtReturns</b> object filled with the data from the
    ''' <c>Returns</c> table matching the specified parameters.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The order by clause for the query, excluding the "ORDER BY" keywords.
    ''' </param>
    ''' <param name="scConnection">
    ''' A <b>SqlConnection</b> object to be used to execute the query. If the connection is already
    ''' open, it will remain open. If it was closed, it will be re-closed.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A <b>SqlTransaction</b> object, if any, under which the query is run.
    ''' </param>
    ''' <param name="aspParams">
    ''' A comma-delimited list of <b>SqlParameter</b> objects containing the fields to match, and the
    ''' values for which to match.
    ''' </param>
    ''' <returns>
    ''' When matches are found for the given parameters, a <b>clsRalbetoDbReturns.clsRalbetoDtReturns</b> is
    ''' returned filled with the matching rows in the <c>Returns</c> table. Otherwise,
    ''' an empty Returns is returned.
    ''' </returns>
    ''' <remarks>
    ''' This function is the same as the GetDataTable function, with the addition
    ''' of the strOrderBy parameter. The returned rows will be sorted according to
    ''' the order by strOrderBy clause. The strOrderBy value is the order by clause
    ''' without the "ORDER BY" keywords and can be a comma-delimited list of columns
    ''' names, each optionally containing the "ASC" or "DESC" keywords.
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtReturns

        ' Exact "=" comparisons as in GetDataTable, followed by the checked order by clause.
        const strSqlSelect As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"

        Try
            ' Run the query
            Dim strSql As String = strSqlSelect
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter in aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' The WHERE clause is built and every parameter name checked first, so a bad parameter
            ' name is reported before a bad order by clause.
            CheckReturnsOrderBy(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy

            Using scmDataAccess As New SqlCommand(strSql, scConnection, stTransaction)
                scmDataAccess.CommandTimeout = 15
                scmDataAccess.Parameters.AddRange(aspParams)
                Using sdaDataAccess As New SqlDataAdapter(scmDataAccess)

                    ' Fill a new data set object and return it
                    GetDataTableSort = New clsRalbetoDtReturns()
                    sdaDataAccess.Fill(GetDataTableSort)

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <b>clsRalbetoDbReturns.clsRalbetoDtReturns</b> object filled with the data from the
    ''' <c>Returns</c> table matching the specified parameters.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A <b>SqlConnection</b> object to be used to execute the query. If the connection is already
    ''' open, it will remain open. If it was closed, it will be re-closed.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A <b>SqlTransaction</b> object, if any, under which the query is run.
    ''' </param>
    ''' <param name="aspParams">
    ''' A comma-delimited list of <b>SqlParameter</b> objects containing the fields to match, and the
    ''' values for which to match.
    ''' </param>
    ''' <returns>
    ''' When matches are found for the given parameters, a <b>clsRalbetoDbReturns.clsRalbetoDtReturns</b> is
    ''' returned filled with the matching rows in the <c>Returns</c> table. Otherwise,
    ''' an empty Returns is returned.
    ''' </returns>
    ''' <remarks>
    ''' If any parameter values are strings, and there is a '%' at either the beginning or end
    ''' of the string, then a LIKE query is created which compares only the portion of the column
    ''' value before or after the '%' wildcard character, respectively. If there is no '%' wildcard
    ''' character specified in the string, then the value is compared exactly as it is.
    ''' </remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtReturns

        ' The same query building as GetDataTable with parameters, except that String values are
        ' compared with LIKE instead of "=". With no parameters the whole table is returned.
        const strSqlSelect As String = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName] FROM [Returns]"

        Try
            ' Run the query
            Dim strSql As String = strSqlSelect
            Dim astrWhere As New List(Of String)
            For Each spParam As SqlParameter in aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' Create a LIKE expression
                    astrWhere.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Create a direct equality expression
                    astrWhere.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scmDataAccess As New SqlCommand(strSql, scConnection, stTransaction)
                scmDataAccess.CommandTimeout = 15
                scmDataAccess.Parameters.AddRange(aspParams)
                Using sdaDataAccess As New SqlDataAdapter(scmDataAccess)

                    ' Fill a new data set object and return it
                    GetDataTableLike = New clsRalbetoDtReturns()
                    sdaDataAccess.Fill(GetDataTableLike)

                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbReturns.GetDataTable: Error retrieving data from table ""Returns"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#End Region

End Class
