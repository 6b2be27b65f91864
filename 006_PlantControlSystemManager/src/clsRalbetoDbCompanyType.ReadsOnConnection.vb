' Reads rows of the CompanyType table (CompanyTypeID, CompanyTypeDesc, CompanyTypeInactive)
' through a caller-supplied SqlConnection and returns them as a single typed row, a typed table or
' a typed dataset. Every method builds a SELECT, runs it through a SqlDataAdapter with a 15-second
' timeout and hands back a freshly filled object. Filters come from a CompanyTypeID value or from
' caller-built SqlParameters whose names double as column names; the Like variants switch string
' values to LIKE. Sort variants append a caller-supplied ORDER BY only after ValidateOrderBy
' accepts it. Any failure other than a thread abort reaches the caller as an ApplicationException
' that wraps the original error.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbCompanyType

#Region "Major Methods"

    '''<summary>Retrieves a single instance of a clsRalbetoDrCompanyType object.</summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                ByVal shtCompanyTypeID As Short _
            ) As clsRalbetoDrCompanyType
        ' Starts as Nothing so the caller gets Nothing, not an exception, when no row has the
        ' requested ID.
        Dim drCompanyTypes As clsRalbetoDrCompanyType = Nothing

        Try
            Const strSqlQuery As String = _
                "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
                "FROM [CompanyType] " & _
                "WHERE [CompanyTypeID] = @CompanyTypeID"
            ' The Using blocks dispose the command, adapter and table on every exit path,
            ' including when Fill throws; the connection itself stays owned by the caller.
            Using cmdSelect As New SqlCommand(strSqlQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                ' AddWithValue infers the parameter's SQL type from the Short argument, so the ID
                ' is sent as a smallint value instead of being spliced into the query text.
                cmdSelect.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                Using adtCompanyTypes As New SqlDataAdapter(cmdSelect)
                    ' Fill creates its rows through this typed table, which the DirectCast below
                    ' relies on; if the table produced plain DataRows the cast would throw
                    ' InvalidCastException, reported through the general handler.
                    Using dtCompanyTypes As New clsRalbetoDtCompanyType
                        ' SqlDataAdapter.Fill opens the connection itself when it is closed and
                        ' closes it again afterwards, while an already open connection is left
                        ' open, so callers may pass either state.
                        adtCompanyTypes.Fill(dtCompanyTypes)
                        ' Zero rows leaves the result as Nothing; if several rows carry the same
                        ' ID, only the first one read is returned.
                        If dtCompanyTypes.Rows.Count > 0 Then
                            drCompanyTypes = DirectCast(dtCompanyTypes.Rows(0), clsRalbetoDrCompanyType)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Lets a thread abort pass through unchanged, so the general handler below does not
            ' turn it into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Wraps every other failure (bad connection, timeout, SQL error, cast failure) with
            ' the method and table name, keeping the original as InnerException for diagnosis.
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataRow: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try

        ' Reached both when a row was found and when none matched; errors never get here because
        ' both handlers throw.
        Return drCompanyTypes
    End Function

    '''<summary>Retrieves all data from table as clsRalbetoDtCompanyType object.</summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection _
        ) As clsRalbetoDtCompanyType

        Try
            ' No WHERE clause, so every row of the table is returned in whatever order the server
            ' produces.
            Const strSqlQuery As String = _
                "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
                "FROM [CompanyType]"
            Using cmdSelect As New SqlCommand(strSqlQuery, scConnection)
                ' CommandTimeout is in seconds; a query running longer than 15 seconds fails with
                ' a timeout and is reported as an ApplicationException.
                cmdSelect.CommandTimeout = 15
                Using adtCompanyTypes As New SqlDataAdapter(cmdSelect)
                    ' The table is created outside any Using because it is returned; ownership and
                    ' disposal pass to the caller.
                    Dim dtCompanyTypes As New clsRalbetoDtCompanyType
                    adtCompanyTypes.Fill(dtCompanyTypes)
                    Return dtCompanyTypes
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Function

    '''<summary>Retrieves all data from table as clsRalbetoDtCompanyType object in specified sort order.</summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection _
            ) As clsRalbetoDtCompanyType

        Try
            ' An ORDER BY expression cannot be passed as a SqlParameter, so it is checked against
            ' the column-list pattern before being concatenated into the SQL text; a rejected
            ' expression throws before any command is created.
            ValidateOrderBy(strOrderBy)
            Dim strSqlQuery As String = _
                "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
                "FROM [CompanyType] " & _
                "ORDER BY " & strOrderBy
            ' Because strOrderBy is part of the text, the query is assembled at run time and
            ' cannot be a Const like the unsorted version.
            Using cmdSelect As New SqlCommand(strSqlQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                Using adtCompanyTypes As New SqlDataAdapter(cmdSelect)
                    Dim dtCompanyTypes As New clsRalbetoDtCompanyType
                    adtCompanyTypes.Fill(dtCompanyTypes)
                    Return dtCompanyTypes
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Function

    '''<summary>Retrieves data with a filter on one or more columns from table as clsRalbetoDtCompanyType object.</summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsRalbetoDtCompanyType

        Try
            Dim strSqlQuery As String
            Dim spParam As SqlParameter
            ' Collects one condition per parameter; the conditions are later combined with AND, so
            ' every filter must hold for a row to be returned.
            Dim alsWhere As New List(Of String)

            strSqlQuery = _
                "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
                "FROM [CompanyType]"
            ' An empty ParamArray skips the loop, adds no WHERE clause and returns the whole
            ' table; passing Nothing instead of an array fails here and is reported as an
            ' ApplicationException.
            For Each spParam In aspParams
                ' The parameter name serves both as the SQL placeholder and, once the '@' is
                ' removed, as the column name, so a name without the prefix is rejected before any
                ' SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends; for example a parameter named
                ' "@CompanyTypeInactive" yields the condition "[CompanyTypeInactive] =
                ' @CompanyTypeInactive".
                alsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With two parameters, @CompanyTypeDesc and @CompanyTypeInactive, the query ends in "
            ' WHERE [CompanyTypeDesc] = @CompanyTypeDesc AND [CompanyTypeInactive] =
            ' @CompanyTypeInactive".
            If alsWhere.Count > 0 Then strSqlQuery &= " WHERE " & Join(alsWhere.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSqlQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached to this command, so their
                ' names must match the placeholders written into the WHERE clause above.
                cmdSelect.Parameters.AddRange(aspParams)
                Using adtCompanyTypes As New SqlDataAdapter(cmdSelect)
                    Dim dtCompanyTypes As New clsRalbetoDtCompanyType
                    adtCompanyTypes.Fill(dtCompanyTypes)
                    Return dtCompanyTypes
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Function

    '''<summary>Retrieves data with a filter on one or more columns from table as clsRalbetoDtCompanyType object in specified sort order.</summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsRalbetoDtCompanyType

        Try
            Dim strSqlQuery As String
            Dim spParam As SqlParameter
            ' Same WHERE construction as the unsorted filtered overload; the ORDER BY is appended
            ' only after the WHERE clause is complete, because SQL requires that order.
            Dim alsWhere As New List(Of String)

            strSqlQuery = _
                "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
                "FROM [CompanyType]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alsWhere.Count > 0 Then strSqlQuery &= " WHERE " & Join(alsWhere.ToArray, " AND ")
            ' Runs after the parameter loop, so a parameter missing its '@' is reported before a
            ' bad sort expression.
            ValidateOrderBy(strOrderBy)
            ' For example, strOrderBy "CompanyTypeDesc DESC" with one parameter @CompanyTypeID
            ' gives "... WHERE [CompanyTypeID] = @CompanyTypeID ORDER BY CompanyTypeDesc DESC".
            strSqlQuery &= " ORDER BY " & strOrderBy

            Using cmdSelect As New SqlCommand(strSqlQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using adtCompanyTypes As New SqlDataAdapter(cmdSelect)
                    Dim dtCompanyTypes As New clsRalbetoDtCompanyType
                    adtCompanyTypes.Fill(dtCompanyTypes)
                    Return dtCompanyTypes
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Function

    '''<summary>Retrieves data with a filter on one or more columns using operator LIKE from table as clsRalbetoDtCompanyType object.</summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsRalbetoDtCompanyType

        Try
            Dim strSqlQuery As String
            Dim spParam As SqlParameter
            ' Each parameter picks its own operator below, so one call can mix pattern matches on
            ' text columns with exact matches on the rest.
            Dim alsWhere As New List(Of String)

            strSqlQuery = _
                "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
                "FROM [CompanyType]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only String values get LIKE, so the caller supplies any wildcards; for example
                ' @CompanyTypeDesc = "Pump%" matches every description starting with "Pump". A
                ' Short, Boolean or DBNull value falls to the equals branch.
                If TypeOf (spParam.Value) Is String Then
                    alsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values are compared exactly, the same way the plain filtered
                    ' overloads do it.
                    alsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so a LIKE and an equals filter must both hold; no
            ' parameters means no WHERE and all rows are returned.
            If alsWhere.Count > 0 Then strSqlQuery &= " WHERE " & Join(alsWhere.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSqlQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using adtCompanyTypes As New SqlDataAdapter(cmdSelect)
                    Dim dtCompanyTypes As New clsRalbetoDtCompanyType
                    adtCompanyTypes.Fill(dtCompanyTypes)
                    Return dtCompanyTypes
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Function

    '''<summary>Retrieves data with a filter on one or more columns using operator LIKE from table as clsRalbetoDtCompanyType object in specified sort order.</summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsRalbetoDtCompanyType

        Try
            Dim strSqlQuery As String
            Dim spParam As SqlParameter
            ' Builds the same mixed LIKE and equals conditions as GetDataTableLike, then appends
            ' the validated ORDER BY.
            Dim alsWhere As New List(Of String)

            strSqlQuery = _
                "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
                "FROM [CompanyType]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Decided by the runtime type of Value, not by SqlDbType, so a parameter typed as
                ' a string column but holding DBNull uses = instead of LIKE.
                If TypeOf (spParam.Value) Is String Then
                    alsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If alsWhere.Count > 0 Then strSqlQuery &= " WHERE " & Join(alsWhere.ToArray, " AND ")
            ' Validation comes after the WHERE loop, so parameter naming errors take precedence
            ' over a rejected sort expression.
            ValidateOrderBy(strOrderBy)
            strSqlQuery &= " ORDER BY " & strOrderBy

            Using cmdSelect As New SqlCommand(strSqlQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using adtCompanyTypes As New SqlDataAdapter(cmdSelect)
                    Dim dtCompanyTypes As New clsRalbetoDtCompanyType
                    adtCompanyTypes.Fill(dtCompanyTypes)
                    Return dtCompanyTypes
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Function

    '''<summary>Retrieves data with a filter on one or more columns (using equals) from table as clsRalbetoDtCompanyType object.</summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                ByVal shtCompanyTypeID As Short _
            ) As clsRalbetoDtCompanyType

        ' Unlike GetDataRow, this returns the whole filled table, which may hold zero, one or
        ' several rows, and never returns Nothing on success.
        Try
            Const strSqlQuery As String = _
                "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
                "FROM [CompanyType] " & _
                "WHERE [CompanyTypeID] = @CompanyTypeID"
            Using cmdSelect As New SqlCommand(strSqlQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                ' The literal placeholder in the Const query must match this name exactly, or the
                ' server reports a missing parameter.
                cmdSelect.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                Using adtCompanyTypes As New SqlDataAdapter(cmdSelect)
                    Dim dtCompanyTypes As New clsRalbetoDtCompanyType
                    adtCompanyTypes.Fill(dtCompanyTypes)
                    Return dtCompanyTypes
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Function

    '''<summary>Retrieves data with a filter on one or more columns (using equals) from table as clsRalbetoDtCompanyType object in specifice sort order.</summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal shtCompanyTypeID As Short _
            ) As clsRalbetoDtCompanyType

        Try
            ' Checked before the query text is built, since the ID filter is fixed and only the
            ' sort expression comes from the caller.
            ValidateOrderBy(strOrderBy)
            ' The WHERE clause ends in a space so the concatenated "ORDER BY" stays separated from
            ' the placeholder.
            Dim strSqlQuery As String = _
                "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
                "FROM [CompanyType] " & _
                "WHERE [CompanyTypeID] = @CompanyTypeID " & _
                "ORDER BY " & strOrderBy
            Using cmdSelect As New SqlCommand(strSqlQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                Using adtCompanyTypes As New SqlDataAdapter(cmdSelect)
                    Dim dtCompanyTypes As New clsRalbetoDtCompanyType
                    adtCompanyTypes.Fill(dtCompanyTypes)
                    Return dtCompanyTypes
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataTable: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Function

    '''<summary>Retrieves all data from table as clsRalbetoDsCompanyType object.</summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
            ) As clsRalbetoDsCompanyType

        ' Dataset variants mirror the table variants but return a clsRalbetoDsCompanyType, so
        ' callers working with the typed dataset get the rows inside it.
        Try
            Const strSqlQuery As String = _
                "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
                "FROM [CompanyType]"
            Using cmdSelect As New SqlCommand(strSqlQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                Using adtCompanyTypes As New SqlDataAdapter(cmdSelect)
                    ' The dataset is created outside any Using because it is returned; the caller
                    ' owns and disposes it.
                    Dim dsCompanyTypes As New clsRalbetoDsCompanyType
                    ' The table name argument sends the rows to the dataset table named
                    ' "CompanyType"; the adapter creates a table of that name if the dataset does
                    ' not already contain one.
                    adtCompanyTypes.Fill(dsCompanyTypes, "CompanyType")
                    Return dsCompanyTypes
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataSet: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Function

    '''<summary>Retrieves all data from table as clsRalbetoDsCompanyType object in specified sort order.</summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection _
            ) As clsRalbetoDsCompanyType

        Try
            ' Same check as the table variant: the sort text becomes part of the SQL, so it must
            ' pass the column-list pattern first.
            ValidateOrderBy(strOrderBy)
            Dim strSqlQuery As String = _
                "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
                "FROM [CompanyType] " & _
                "ORDER BY " & strOrderBy
            Using cmdSelect As New SqlCommand(strSqlQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                Using adtCompanyTypes As New SqlDataAdapter(cmdSelect)
                    Dim dsCompanyTypes As New clsRalbetoDsCompanyType
                    ' Rows go to the "CompanyType" table in the order the ORDER BY returned them.
                    adtCompanyTypes.Fill(dsCompanyTypes, "CompanyType")
                    Return dsCompanyTypes
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataSet: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Function

    '''<summary>Retrieves data with a filter on one or more columns from table as clsRalbetoDsCompanyType object.</summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsRalbetoDsCompanyType

        Try
            Dim strSqlQuery As String
            Dim spParam As SqlParameter
            ' One condition per parameter, combined with AND, exactly as in the filtered
            ' GetDataTable overload.
            Dim alsWhere As New List(Of String)

            strSqlQuery = _
                "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
                "FROM [CompanyType]"
            ' Zero parameters leave the query unfiltered, so the dataset receives every row.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name is taken from the parameter name; for example "@CompanyTypeDesc"
                ' filters [CompanyTypeDesc] by equality.
                alsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alsWhere.Count > 0 Then strSqlQuery &= " WHERE " & Join(alsWhere.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSqlQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                ' Parameters are bound by name, so each one must match a placeholder produced in
                ' the loop above.
                cmdSelect.Parameters.AddRange(aspParams)
                Using adtCompanyTypes As New SqlDataAdapter(cmdSelect)
                    Dim dsCompanyTypes As New clsRalbetoDsCompanyType
                    adtCompanyTypes.Fill(dsCompanyTypes, "CompanyType")
                    Return dsCompanyTypes
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataSet: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Function

    '''<summary>Retrieves data with a filter on one or more columns from table as clsRalbetoDsCompanyType object in specified sort order.</summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsRalbetoDsCompanyType

        Try
            Dim strSqlQuery As String
            Dim spParam As SqlParameter
            ' Builds the equals-only WHERE clause first and then the validated ORDER BY, the same
            ' sequence as GetDataTableSort with parameters.
            Dim alsWhere As New List(Of String)

            strSqlQuery = _
                "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
                "FROM [CompanyType]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alsWhere.Count > 0 Then strSqlQuery &= " WHERE " & Join(alsWhere.ToArray, " AND ")
            ' A sort expression that fails the pattern throws here, after the WHERE text has been
            ' built but before any command runs.
            ValidateOrderBy(strOrderBy)
            strSqlQuery &= " ORDER BY " & strOrderBy

            Using cmdSelect As New SqlCommand(strSqlQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using adtCompanyTypes As New SqlDataAdapter(cmdSelect)
                    Dim dsCompanyTypes As New clsRalbetoDsCompanyType
                    adtCompanyTypes.Fill(dsCompanyTypes, "CompanyType")
                    Return dsCompanyTypes
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataSet: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Function

    '''<summary>Retrieves data with a filter on one or more columns using operator LIKE from table as clsRalbetoDsCompanyType object.</summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsRalbetoDsCompanyType

        Try
            Dim strSqlQuery As String
            Dim spParam As SqlParameter
            ' Same LIKE-or-equals selection as GetDataTableLike, but the result is loaded into the
            ' typed dataset.
            Dim alsWhere As New List(Of String)

            strSqlQuery = _
                "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
                "FROM [CompanyType]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A String value produces LIKE and needs its own wildcards; without any, LIKE
                ' behaves like an equality match on that text.
                If TypeOf (spParam.Value) Is String Then
                    alsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With "@CompanyTypeDesc" = "%valve%" and "@CompanyTypeInactive" = False, the query
            ' ends in " WHERE [CompanyTypeDesc] LIKE @CompanyTypeDesc AND [CompanyTypeInactive] =
            ' @CompanyTypeInactive".
            If alsWhere.Count > 0 Then strSqlQuery &= " WHERE " & Join(alsWhere.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSqlQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using adtCompanyTypes As New SqlDataAdapter(cmdSelect)
                    Dim dsCompanyTypes As New clsRalbetoDsCompanyType
                    adtCompanyTypes.Fill(dsCompanyTypes, "CompanyType")
                    Return dsCompanyTypes
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataSet: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Function

    '''<summary>Retrieves data with a filter on one or more columns using operator LIKE from table as clsRalbetoDsCompanyType object in specified sort order.</summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsRalbetoDsCompanyType

        Try
            Dim strSqlQuery As String
            Dim spParam As SqlParameter
            ' Combines the LIKE filtering of GetDataSetLike with a validated sort order.
            Dim alsWhere As New List(Of String)

            strSqlQuery = _
                "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
                "FROM [CompanyType]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The operator is chosen per parameter from its runtime value type, as in the
                ' other Like variants.
                If TypeOf (spParam.Value) Is String Then
                    alsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alsWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If alsWhere.Count > 0 Then strSqlQuery &= " WHERE " & Join(alsWhere.ToArray, " AND ")
            ' Validation follows the parameter loop, so naming errors in the parameters are raised
            ' first.
            ValidateOrderBy(strOrderBy)
            strSqlQuery &= " ORDER BY " & strOrderBy

            Using cmdSelect As New SqlCommand(strSqlQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using adtCompanyTypes As New SqlDataAdapter(cmdSelect)
                    Dim dsCompanyTypes As New clsRalbetoDsCompanyType
                    adtCompanyTypes.Fill(dsCompanyTypes, "CompanyType")
                    Return dsCompanyTypes
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataSet: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Function

    '''<summary>Retrieves data with a filter on one or more columns (using equals) from table as clsRalbetoDsCompanyType object.</summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                ByVal shtCompanyTypeID As Short _
            ) As clsRalbetoDsCompanyType

        Try
            ' Returns a dataset even when no row matches; its CompanyType table is then simply
            ' empty.
            Const strSqlQuery As String = _
                "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
                "FROM [CompanyType] " & _
                "WHERE [CompanyTypeID] = @CompanyTypeID"
            Using cmdSelect As New SqlCommand(strSqlQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                ' The Short argument is bound as a typed parameter, so the ID is never written
                ' into the SQL text.
                cmdSelect.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                Using adtCompanyTypes As New SqlDataAdapter(cmdSelect)
                    Dim dsCompanyTypes As New clsRalbetoDsCompanyType
                    adtCompanyTypes.Fill(dsCompanyTypes, "CompanyType")
                    Return dsCompanyTypes
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataSet: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Function

    '''<summary>Retrieves data with a filter on one or more columns (using equals) from table as clsRalbetoDsCompanyType object in specifice sort order.</summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal shtCompanyTypeID As Short _
            ) As clsRalbetoDsCompanyType

        Try
            ' Only the sort expression needs checking here; the ID filter is fixed and
            ' parameterized.
            ValidateOrderBy(strOrderBy)
            ' For example, strOrderBy "CompanyTypeDesc" produces "... WHERE [CompanyTypeID] =
            ' @CompanyTypeID ORDER BY CompanyTypeDesc".
            Dim strSqlQuery As String = _
                "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
                "FROM [CompanyType] " & _
                "WHERE [CompanyTypeID] = @CompanyTypeID " & _
                "ORDER BY " & strOrderBy
            Using cmdSelect As New SqlCommand(strSqlQuery, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                Using adtCompanyTypes As New SqlDataAdapter(cmdSelect)
                    Dim dsCompanyTypes As New clsRalbetoDsCompanyType
                    adtCompanyTypes.Fill(dsCompanyTypes, "CompanyType")
                    Return dsCompanyTypes
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCompanyType.GetDataSet: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Function

    '''<summary>Rejects a sort expression that is not a list of column names with optional ASC or DESC.</summary>
    Private Shared Sub ValidateOrderBy(ByVal strOrderBy As String)
        ' Accepts one or more comma-separated items made of letters, digits, underscores, square
        ' brackets and dots, each optionally followed by ASC or DESC in any case, with surrounding
        ' whitespace allowed. For example "[CompanyTypeDesc] desc, CompanyTypeID" passes, while
        ' "CompanyTypeID + 1" and an empty string fail. Nothing makes Regex.IsMatch throw
        ' ArgumentNullException, which the calling method wraps like any other error.
        If Not Regex.IsMatch(strOrderBy, "^\s*[\w\[\]\.]+(\s+(ASC|DESC))?(\s*,\s*[\w\[\]\.]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then _
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
    End Sub

#End Region

End Class
