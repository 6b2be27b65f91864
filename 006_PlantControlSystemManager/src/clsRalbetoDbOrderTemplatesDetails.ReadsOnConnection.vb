' Reads rows of the OrderTemplatesDetails table through a caller-supplied SqlConnection and
' returns them as a single typed row, a typed DataTable or a typed DataSet. Each query method runs
' the same six-column SELECT. Overloads add a WHERE clause built either from fixed OrderTemplateID
' and ProductID arguments or from SqlParameters whose names double as column names. The Like
' variants switch string-valued parameters from '=' to LIKE. Sort variants pass the caller's ORDER
' BY text through CheckOrderByClause and OrderByTerm before appending it, and failures other than
' thread aborts reach callers as an ApplicationException wrapping the original error.
Option Explicit On
Option Strict On

Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbOrderTemplatesDetails
#Region "Public Methods"
    ' Purpose: Returns instance of OrderTemplatesDetails data row specified by where clause params.
    '   Accepted params: OrderTemplateID,ProductID
    ' Returns Nothing if not found. Throws exception on error.
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrderTemplatesDetails
        ' Stays Nothing when the query matches no row, which is how callers tell "not found" apart
        ' from an error, since errors throw instead.
        Dim drReturn As clsRalbetoDrOrderTemplatesDetails = Nothing
        Try
            ' build SELECT
            Dim lstrWhere As New List(Of String)
            ' The same six columns are selected by every query method here, so all overloads fill
            ' the typed table the same way.
            Dim strSelect = _
               "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] " & _
               "FROM [OrderTemplatesDetails]"
            ' Each parameter contributes one test, and its name without the '@' is used as the
            ' column name, so names must match real columns; an unknown name fails on the server
            ' and is reported through the Catch below.
            For Each osp As SqlParameter In aspParams
                ' normalize parameter -- for later use in WHERE clause
                If Not osp.ParameterName.StartsWith("@"c) Then Throw New ApplicationException( _
                   "Parameter name missing leading '@'. Parameter: " & osp.ParameterName)
                ' Example: with '@OrderTemplateID' passed first and '@ProductID' second, the terms
                ' are '[OrderTemplateID] = @OrderTemplateID' and '[ProductID] = @ProductID',
                ' joined below into one WHERE clause with AND. Trim removes '@' from both ends of
                ' the name.
                lstrWhere.Add("[" & osp.ParameterName.Trim("@"c) & "] = " & osp.ParameterName)
            Next
            ' With no parameters the WHERE clause is left off and the whole table is read, so this
            ' method then returns whichever row the server sends first.
            If lstrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            ' process SELECT
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                ' A query running longer than 15 seconds fails with a SqlException, which the
                ' Catch below wraps.
                cmdSelect.CommandTimeout = 15
                ' AddRange attaches the caller's own parameter objects; one already added to
                ' another command, including a command from an earlier call, is rejected with an
                ' ArgumentException, so callers pass fresh parameter objects each time.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Using dt As New clsRalbetoDtOrderTemplatesDetails
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards; an already open connection is left open, so the caller
                        ' controls its lifetime.
                        daSelect.Fill(dt)
                        ' Only the first returned row is kept; with no ORDER BY, which row comes
                        ' first when several match is up to the server.
                        If dt.Rows.Count > 0 Then
                            ' The cast relies on the typed table creating its rows as
                            ' clsRalbetoDrOrderTemplatesDetails; a row of any other type would
                            ' raise InvalidCastException, which is wrapped below.
                            drReturn = DirectCast(dt.Rows(0), clsRalbetoDrOrderTemplatesDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort reaches callers as itself instead of being
            ' wrapped into an ApplicationException by the next Catch.
            Throw
        Catch ex As Exception
            ' Wraps any other failure, including the missing-'@' ApplicationException thrown
            ' above, so messages nest: this prefix, then the original message, with the original
            ' kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataRow: Error retrieving data from table ""OrderTemplatesDetails"": " & _
               ex.Message, ex)
        End Try
        ' Reached only when nothing was thrown: a typed row, or Nothing if no row matched.
        Return drReturn
    End Function

    ' Purpose: Returns instance of OrderTemplatesDetails data row specified by where clause params.
    '   Accepted params: OrderTemplateID,ProductID
    '   Uses 'LIKE' operator with string-type parameters.
    ' Returns Nothing if not found. Throws exception on error.
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrderTemplatesDetails
        ' Same not-found rule as GetDataRow: Nothing means no match, and errors throw.
        Dim drReturn As clsRalbetoDrOrderTemplatesDetails = Nothing
        Try
            ' build SELECT
            Dim lstrWhere As New List(Of String)
            Dim strSelect = _
               "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] " & _
               "FROM [OrderTemplatesDetails]"
            For Each osp As SqlParameter In aspParams
                ' normalize parameter -- for later use in WHERE clause
                If Not osp.ParameterName.StartsWith("@"c) Then Throw New ApplicationException( _
                   "Parameter name missing leading '@'. Parameter: " & osp.ParameterName)
                ' Any String value selects LIKE, so wildcards in the value take effect:
                ' '@OrderTemplateNote' set to "abc%" yields '[OrderTemplateNote] LIKE
                ' @OrderTemplateNote' and matches notes starting with abc.
                If TypeOf osp.Value Is String Then ' if 'string' parameter then use 'LIKE' operator
                    lstrWhere.Add("[" & osp.ParameterName.Trim("@"c) & "] LIKE " & osp.ParameterName)
                Else ' otherwise use '=' operator
                    ' The choice follows the runtime type of Value, not the parameter's SqlDbType,
                    ' so a number passed as a String still gets LIKE and an Integer value keeps
                    ' '='.
                    lstrWhere.Add("[" & osp.ParameterName.Trim("@"c) & "] = " & osp.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            ' process SELECT
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Using dt As New clsRalbetoDtOrderTemplatesDetails
                        daSelect.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' Same first-row rule as GetDataRow; a pattern matching many rows
                            ' still returns only one of them.
                            drReturn = DirectCast(dt.Rows(0), clsRalbetoDrOrderTemplatesDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataRow: Error retrieving data from table ""OrderTemplatesDetails"": " & _
               ex.Message, ex)
        End Try
        Return drReturn
    End Function

    ' Purpose: Returns instance of OrderTemplatesDetails data row specified by row ID.
    ' Returns Nothing if not found. Throws exception on error.
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer) As clsRalbetoDrOrderTemplatesDetails
        ' Fixed-key overload: the WHERE clause is written into the query text, so no
        ' parameter-name checks are needed.
        Dim drReturn As clsRalbetoDrOrderTemplatesDetails = Nothing
        Try
            ' SELECT
            Dim strSelect = _
               "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] " & _
               "FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            ' process SELECT
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument; these parameters
                ' are created here for this command, so the ownership rule for caller-supplied
                ' parameters does not apply.
                cmdSelect.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                cmdSelect.Parameters.AddWithValue("@ProductID", intProductID)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    Using dt As New clsRalbetoDtOrderTemplatesDetails
                        daSelect.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            drReturn = DirectCast(dt.Rows(0), clsRalbetoDrOrderTemplatesDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataRow: Error retrieving data from table ""OrderTemplatesDetails"": " & _
               ex.Message, ex)
        End Try
        Return drReturn
    End Function

    ' Purpose: Returns a typed DataTable instance filled with data from the OrderTemplatesDetails table.
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtOrderTemplatesDetails
        ' Assigned inside the Using block; any path that skips the assignment throws, so Return is
        ' reached only with a filled table.
        Dim dtReturn As clsRalbetoDtOrderTemplatesDetails
        Try
            ' SELECT
            Dim strSelect = _
               "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] " & _
               "FROM [OrderTemplatesDetails]"
            ' process SELECT
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    ' A new table is created for each call and returned even when it holds no
                    ' rows, so callers check Rows.Count rather than testing for Nothing.
                    dtReturn = New clsRalbetoDtOrderTemplatesDetails
                    daSelect.Fill(dtReturn)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table ""OrderTemplatesDetails"": " & _
               ex.Message, ex)
        End Try
        Return dtReturn
    End Function

    ' Purpose: Returns a typed DataTable instance filled with data from the OrderTemplatesDetails table
    '   sorted by strOrderBy.
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtOrderTemplatesDetails
        Dim dtReturn As clsRalbetoDtOrderTemplatesDetails
        Try
            ' Checked before the SELECT is assembled because ORDER BY column names cannot be sent
            ' as SqlParameters; the sort text is concatenated straight into the query.
            CheckOrderByClause(strOrderBy)
            ' SELECT
            Dim strSelect = _
               "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] " & _
               "FROM [OrderTemplatesDetails] ORDER BY " & OrderByTerm(strOrderBy)
            ' process SELECT
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtOrderTemplatesDetails
                    daSelect.Fill(dtReturn)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table ""OrderTemplatesDetails"": " & _
               ex.Message, ex)
        End Try
        ' Reached only after Fill succeeded, with the rows in the server's sort order.
        Return dtReturn
    End Function

    ' Purpose: Returns a typed DataTable instance filled with data from the OrderTemplatesDetails table
    '   having parameters specified by aspParams. (see GetDataSetSortLike for more details).
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrderTemplatesDetails
        ' Unlike GetDataRow, every row matching all parameters is kept.
        Dim dtReturn As clsRalbetoDtOrderTemplatesDetails
        Try
            ' build SELECT
            Dim lstrWhere As New List(Of String)
            Dim strSelect = _
               "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] " & _
               "FROM [OrderTemplatesDetails]"
            For Each osp As SqlParameter In aspParams
                ' normalize parameter -- for later use in WHERE clause
                If Not osp.ParameterName.StartsWith("@"c) Then Throw New ApplicationException( _
                   "Parameter name missing leading '@'. Parameter: " & osp.ParameterName)
                lstrWhere.Add("[" & osp.ParameterName.Trim("@"c) & "] = " & osp.ParameterName)
            Next
            ' With no parameters there is no filter, giving the same result as the parameterless
            ' GetDataTable.
            If lstrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            ' process SELECT
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtOrderTemplatesDetails
                    daSelect.Fill(dtReturn)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table ""OrderTemplatesDetails"": " & _
               ex.Message, ex)
        End Try
        ' An empty table, not Nothing, comes back when no row matches the parameters.
        Return dtReturn
    End Function

    ' Purpose: Returns a typed DataTable instance filled with data from the OrderTemplatesDetails table
    '   having parameters specified by aspParams. (see GetDataSetSortLike for more details).
    '   Sorted by strOrderBy.
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrderTemplatesDetails
        Dim dtReturn As clsRalbetoDtOrderTemplatesDetails
        Try
            ' build SELECT
            Dim lstrWhere As New List(Of String)
            Dim strSelect = _
               "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] " & _
               "FROM [OrderTemplatesDetails]"
            For Each osp As SqlParameter In aspParams
                ' normalize parameter -- for later use in WHERE clause
                If Not osp.ParameterName.StartsWith("@"c) Then Throw New ApplicationException( _
                   "Parameter name missing leading '@'. Parameter: " & osp.ParameterName)
                lstrWhere.Add("[" & osp.ParameterName.Trim("@"c) & "] = " & osp.ParameterName)
            Next
            If lstrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            ' Validated after the WHERE terms are built, so a bad parameter name is reported
            ' first; either failure throws before any command is created.
            CheckOrderByClause(strOrderBy)
            ' ORDER BY has to follow WHERE in T-SQL, so it is appended last, giving for example
            ' '... WHERE [ProductID] = @ProductID ORDER BY ' followed by OrderByTerm's result.
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' process SELECT
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtOrderTemplatesDetails
                    daSelect.Fill(dtReturn)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table ""OrderTemplatesDetails"": " & _
               ex.Message, ex)
        End Try
        Return dtReturn
    End Function

    ' Purpose: Returns a typed DataTable instance filled with data from the OrderTemplatesDetails table
    '   having parameters specified by aspParams. (see GetDataSetSortLike for more details).
    ' Uses 'LIKE' operator with string-type parameters.
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrderTemplatesDetails
        Dim dtReturn As clsRalbetoDtOrderTemplatesDetails
        Try
            ' build SELECT
            Dim lstrWhere As New List(Of String)
            Dim strSelect = _
               "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] " & _
               "FROM [OrderTemplatesDetails]"
            For Each osp As SqlParameter In aspParams
                ' normalize parameter -- for later use in WHERE clause
                If Not osp.ParameterName.StartsWith("@"c) Then Throw New ApplicationException( _
                   "Parameter name missing leading '@'. Parameter: " & osp.ParameterName)
                ' The LIKE-or-equals choice is made per parameter, so one call can combine LIKE on
                ' text values with '=' on numeric ones, all joined by AND.
                If TypeOf osp.Value Is String Then ' if 'string' parameter then use 'LIKE' operator
                    lstrWhere.Add("[" & osp.ParameterName.Trim("@"c) & "] LIKE " & osp.ParameterName)
                Else ' otherwise use '=' operator
                    lstrWhere.Add("[" & osp.ParameterName.Trim("@"c) & "] = " & osp.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            ' process SELECT
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtOrderTemplatesDetails
                    ' All matching rows are kept, unlike GetDataRowLike which keeps only the
                    ' first.
                    daSelect.Fill(dtReturn)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table ""OrderTemplatesDetails"": " & _
               ex.Message, ex)
        End Try
        Return dtReturn
    End Function

    ' Purpose: Returns a typed DataTable instance filled with data from the OrderTemplatesDetails table
    '   having parameters specified by aspParams. (see GetDataSetSortLike for more details).
    '   Sorted by strOrderBy.
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
       ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrderTemplatesDetails
        Dim dtReturn As clsRalbetoDtOrderTemplatesDetails
        Try
            ' build SELECT
            Dim lstrWhere As New List(Of String)
            Dim strSelect = _
               "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] " & _
               "FROM [OrderTemplatesDetails]"
            For Each osp As SqlParameter In aspParams
                ' normalize parameter -- for later use in WHERE clause
                If Not osp.ParameterName.StartsWith("@"c) Then Throw New ApplicationException( _
                   "Parameter name missing leading '@'. Parameter: " & osp.ParameterName)
                If TypeOf osp.Value Is String Then ' if 'string' parameter then use 'LIKE' operator
                    lstrWhere.Add("[" & osp.ParameterName.Trim("@"c) & "] LIKE " & osp.ParameterName)
                Else ' otherwise use '=' operator
                    lstrWhere.Add("[" & osp.ParameterName.Trim("@"c) & "] = " & osp.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            ' The sort check runs only after every WHERE term is built; the ORDER BY then follows
            ' the mixed LIKE and '=' clause.
            CheckOrderByClause(strOrderBy)
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' process SELECT
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtOrderTemplatesDetails
                    daSelect.Fill(dtReturn)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table ""OrderTemplatesDetails"": " & _
               ex.Message, ex)
        End Try
        Return dtReturn
    End Function

    ' Purpose: Returns a typed DataTable instance filled with data specified by row ID from the OrderTemplatesDetails table.
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer) As clsRalbetoDtOrderTemplatesDetails
        ' Same assignment rule as the other table methods: either Fill completes or an exception
        ' leaves the method.
        Dim dtReturn As clsRalbetoDtOrderTemplatesDetails
        Try
            'SELECT
            Dim strSelect = _
               "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] " & _
               "FROM [OrderTemplatesDetails] " & _
               "WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            ' process SELECT
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                cmdSelect.Parameters.AddWithValue("@ProductID", intProductID)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtOrderTemplatesDetails
                    ' Both key values are applied with '=', so only rows holding exactly this
                    ' OrderTemplateID and ProductID pair are loaded.
                    daSelect.Fill(dtReturn)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table ""OrderTemplatesDetails"": " & _
               ex.Message, ex)
        End Try
        Return dtReturn
    End Function

    ' Purpose: Returns a typed DataTable instance filled with data specified by row ID from the OrderTemplatesDetails table
    '   sorted by strOrderBy.
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
              ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer) As clsRalbetoDtOrderTemplatesDetails
        Dim dtReturn As clsRalbetoDtOrderTemplatesDetails
        Try
            ' Checked first because the ORDER BY is built into the same string as the fixed WHERE
            ' clause on the next statement.
            CheckOrderByClause(strOrderBy)
            'SELECT
            Dim strSelect = _
               "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] " & _
               "FROM [OrderTemplatesDetails] " & _
               "WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID ORDER BY " & OrderByTerm(strOrderBy)
            ' process SELECT
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                cmdSelect.Parameters.AddWithValue("@ProductID", intProductID)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtOrderTemplatesDetails
                    ' Rows arrive in the order given by the validated sort expression.
                    daSelect.Fill(dtReturn)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table ""OrderTemplatesDetails"": " & _
               ex.Message, ex)
        End Try
        Return dtReturn
    End Function

    ' Purpose: Returns an instance of a typed DataSet filled with data from the OrderTemplatesDetails table.
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsOrderTemplatesDetails
        ' Assigned inside the Using block or not at all, in which case the Catch throws before
        ' Return.
        Dim dsReturn As clsRalbetoDsOrderTemplatesDetails
        Try
            ' SELECT
            Dim strSelect = _
               "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] " & _
               "FROM [OrderTemplatesDetails]"
            ' process SELECT
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsOrderTemplatesDetails
                    ' Fill with a source table name puts the result into the DataSet table named
                    ' "OrderTemplatesDetails"; if the typed DataSet has no table of that name,
                    ' Fill adds a new one, so this name must match the typed DataSet's table.
                    daSelect.Fill(dsReturn, "OrderTemplatesDetails")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: Error retrieving data from table ""OrderTemplatesDetails"": " & _
               ex.Message, ex)
        End Try
        Return dsReturn
    End Function

    ' Purpose: Returns an instance of a typed DataSet filled with data from the OrderTemplatesDetails table.
    '   Sorted by strOrderBy.
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsOrderTemplatesDetails
        Dim dsReturn As clsRalbetoDsOrderTemplatesDetails
        Try
            ' The sort text is checked before the query text is built, as in GetDataTableSort.
            CheckOrderByClause(strOrderBy)
            ' SELECT
            Dim strSelect = _
               "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] " & _
               "FROM [OrderTemplatesDetails] ORDER BY " & OrderByTerm(strOrderBy)
            ' process SELECT
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsOrderTemplatesDetails
                    ' Same table-name mapping as GetDataSet; rows are added in the order the
                    ' server returns them, so the sort is kept.
                    daSelect.Fill(dsReturn, "OrderTemplatesDetails")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: Error retrieving data from table ""OrderTemplatesDetails"": " & _
               ex.Message, ex)
        End Try
        Return dsReturn
    End Function

    ' Purpose: Returns an instance of a typed DataSet filled with data from the OrderTemplatesDetails table
    '   having parameters specified by aspParams. (see GetDataSetSortLike for more details).
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplatesDetails
        Dim dsReturn As clsRalbetoDsOrderTemplatesDetails
        Try
            ' build SELECT
            Dim lstrWhere As New List(Of String)
            Dim strSelect = _
               "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] " & _
               "FROM [OrderTemplatesDetails]"
            For Each osp As SqlParameter In aspParams
                ' normalize parameter -- for later use in WHERE clause
                If Not osp.ParameterName.StartsWith("@"c) Then Throw New ApplicationException( _
                   "Parameter name missing leading '@'. Parameter: " & osp.ParameterName)
                ' Parameters are matched with '=' whatever the type of their value.
                lstrWhere.Add("[" & osp.ParameterName.Trim("@"c) & "] = " & osp.ParameterName)
            Next
            If lstrWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            ' process SELECT
            Using cmdSelect As New SqlCommand(strSelect, scConnection)
                cmdSelect.CommandTimeout = 15
                ' The caller's parameter objects are attached as-is, under the same ownership rule
                ' as in GetDataRow.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsOrderTemplatesDetails
                    daSelect.Fill(dsReturn, "OrderTemplatesDetails")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: Error retrieving data from table ""OrderTemplatesDetails"": " & _
               ex.Message, ex)
        End Try
        ' A DataSet is returned even when no row matches; its table is then empty.
        Return dsReturn
    End Function
#End Region

    ' Purpose: Rejects sort expressions holding anything but column names, brackets, dots, commas and blanks.
    Private Shared Sub CheckOrderByClause(ByVal strOrderBy As String)
        ' A Nothing sort expression skips the pattern test; otherwise the string has to match
        ' SortListOrBlankPattern, and a mismatch stops the query before it is sent.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Thrown unwrapped here; the calling Get method's Catch wraps it again into its own
            ' ApplicationException with the table-specific prefix.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
    End Sub
End Class
