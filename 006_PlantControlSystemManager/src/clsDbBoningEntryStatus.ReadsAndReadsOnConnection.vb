' Runs read-only SELECT queries against the BoningEntryStatus table and returns the rows as the
' typed table clsDtBoningEntryStatus, the typed data set clsDsBoningEntryStatus, or a single
' clsDrBoningEntryStatus row. Every method selects the same three columns. Each one narrows the
' rows in one of three ways: by a Long key bound as @fldBoningEntryStatusID, by caller-supplied
' SqlParameters that become AND-joined WHERE conditions, or not at all. Methods that take an ORDER
' BY string first pass it through IsSafeOrderBy, because that text is concatenated into the SQL
' rather than bound. Most methods open and close their own connection from
' Connection.PcsConnectionString, while GetDataRow runs on a connection the caller supplies.
Option Strict Off
Option Explicit On

Imports PlantControlSystemManager.clsAppExceptions
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbBoningEntryStatus
#Region "Select Methods"

    ''' <summary>
    ''' Checks that an order by clause only holds column names, each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">Order by clause to check</param>
    ''' <returns>True if the clause may be used in a query</returns>
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' A Nothing or empty clause is rejected rather than allowed to produce a bare "ORDER BY"
        ' with nothing after it, so every sorting method requires a non-empty sort.
        If String.IsNullOrEmpty(strOrderBy) Then Return False
        ' Each comma-separated item is checked on its own, so a trailing comma such as
        ' "fldBoningEntryStatusID," yields an empty item that cannot match \w+ and fails the whole
        ' clause.
        For Each strItem As String In strOrderBy.Split(","c)
            ' An item may be an optional table prefix with a dot, then a column name with or
            ' without square brackets, then an optional ASC or DESC in any letter case. For
            ' example, "[fldBoningEntryStatusDescription] desc" and "t.fldBoningEntryStatusID"
            ' pass, while "1; DELETE" fails on the semicolon and space. The pattern does not check
            ' that the column exists, so an unknown name still reaches SQL Server and fails there.
            If Not Regex.IsMatch(strItem, "^\s*(\[?\w+\]?\s*\.\s*)?\[?\w+\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then Return False
        Next
        ' Reached only when every item matched.
        Return True
    End Function

    ''' <summary>
    ''' Returns a <see cref="clsDtBoningEntryStatus" /> containing the data in this table based on the passed values and "Like" comparisons based on strings, sorted by "strOrderBy".
    ''' </summary>
    ''' <param name="strOrderBy">Order by clause to sort the data returned</param>
    ''' <param name="aspParams">Parameters to the WHERE clause, each named '@' followed by a column name.</param>
    ''' <returns><see cref="clsDtBoningEntryStatus" /></returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtBoningEntryStatus

        ' The validation exceptions thrown below are raised inside this Try, so callers receive
        ' them wrapped in the ApplicationException from the general Catch, with the original as
        ' InnerException.
        Try
            Dim strSelectQuery As String
            ' Collects one condition per parameter, in the order the parameters were passed.
            Dim aryWhereClauses As New List(Of String)
            strSelectQuery = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            ' With an empty ParamArray the loop adds nothing, no WHERE is appended, and the whole
            ' table is returned in the requested order.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' The name must carry its leading "@" because the same name appears both in the
                ' SQL text and in the parameter collection.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value. A String value produces a LIKE
                ' test, so the caller supplies any % or _ wildcards. A value of "%Chill%" matches
                ' descriptions containing Chill, and a value without wildcards behaves like
                ' equality.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes "@" characters from both ends of the name, so
                    ' "@fldBoningEntryStatusDescription" becomes the bracketed column
                    ' [fldBoningEntryStatusDescription].
                    aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Every value that is not a String, including Boolean, numeric and
                    ' DBNull.Value, takes the equality branch.
                    aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' For example, the parameters @fldBoningEntryStatusActive = True and
            ' @fldBoningEntryStatusDescription = "A%" give " WHERE [fldBoningEntryStatusActive] =
            ' @fldBoningEntryStatusActive AND [fldBoningEntryStatusDescription] LIKE
            ' @fldBoningEntryStatusDescription".
            If aryWhereClauses.Count > 0 Then strSelectQuery &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
            ' The sort text is validated only after the WHERE clause is built, so a bad parameter
            ' name is reported before a bad sort.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New System.ArgumentException("Invalid order by clause: " & strOrderBy)
            ' ORDER BY must follow WHERE in the statement, which is why it is appended last.
            strSelectQuery &= " ORDER BY " & strOrderBy

            ' A new connection is created for each call, and the Using block disposes it even when
            ' Open, Fill or validation throws.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdPcs As New SqlCommand(strSelectQuery, scConnection)
                    ' CommandTimeout is in seconds.
                    cmdPcs.CommandTimeout = 30
                    ' AddRange attaches the caller's own SqlParameter objects. A SqlParameter can
                    ' belong to only one parameter collection at a time, so pass new parameter
                    ' objects on each call instead of reusing ones already given to an earlier
                    ' command.
                    cmdPcs.Parameters.AddRange(aspParams)
                    Using daPcs As New SqlDataAdapter(cmdPcs)
                        ' The function's own name serves as the result variable. Fill adds the
                        ' selected rows to this typed table, and a query that matches nothing
                        ' returns an empty table rather than Nothing.
                        GetDataTableLikeSort = New clsDtBoningEntryStatus
                        daPcs.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                ' Closes explicitly before End Using disposes the connection. On the exception
                ' path, only the disposal runs.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort keeps its own type instead of being wrapped
            ' like other failures.
            Throw
        Catch ex As Exception
            ' Every other failure, whether from connection, SQL or validation, becomes an
            ' ApplicationException that keeps the table name and the original exception as
            ' InnerException.
            Throw New System.ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Returns a <see cref="clsDtBoningEntryStatus" /> containing the data in this table based on the primary key.
    ''' </summary>
    ''' <returns><see cref="clsDtBoningEntryStatus" /></returns>
    Friend Shared Function GetDataTable(ByVal lngfldBoningEntryStatusID As Long) As clsDtBoningEntryStatus

        Try
            Dim strSelectQuery As String
            ' Only the key value is bound as a parameter, so this query text is fixed and needs no
            ' validation.
            strSelectQuery = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus] WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdPcs As New SqlCommand(strSelectQuery, scConnection)
                    cmdPcs.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, which maps to
                    ' bigint.
                    cmdPcs.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)
                    Using daPcs As New SqlDataAdapter(cmdPcs)
                        ' A key with no matching row leaves the table empty.
                        GetDataTable = New clsDtBoningEntryStatus
                        daPcs.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <see cref="clsDtBoningEntryStatus" /> containing the data in this table based on the primary key.
    ''' </summary>
    ''' <param name="strOrderBy">Order by clause to sort the data returned</param>
    ''' <returns><see cref="clsDtBoningEntryStatus" /></returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldBoningEntryStatusID As Long) As clsDtBoningEntryStatus

        Try
            Dim strSelectQuery As String
            ' Here the sort is validated before the query text is built, because the ORDER BY is
            ' concatenated directly onto a fixed string.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New System.ArgumentException("Invalid order by clause: " & strOrderBy)
            ' The WHERE clause filters on the single key value, and the caller's sort applies to
            ' whatever rows match it.
            strSelectQuery = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus] WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdPcs As New SqlCommand(strSelectQuery, scConnection)
                    cmdPcs.CommandTimeout = 30
                    cmdPcs.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)
                    Using daPcs As New SqlDataAdapter(cmdPcs)
                        GetDataTableSort = New clsDtBoningEntryStatus
                        daPcs.Fill(GetDataTableSort)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <see cref="clsDsBoningEntryStatus" /> containing the data in this table.
    ''' </summary>
    ''' <returns><see cref="clsDsBoningEntryStatus" /></returns>
    Friend Shared Function GetDataSet() As clsDsBoningEntryStatus
        Try
            Dim strSelectQuery As String
            ' No WHERE or ORDER BY is added, so every row is returned in whatever order the server
            ' produces.
            strSelectQuery = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdPcs As New SqlCommand(strSelectQuery, scConnection)
                    cmdPcs.CommandTimeout = 30
                    Using daPcs As New SqlDataAdapter(cmdPcs)
                        GetDataSet = New clsDsBoningEntryStatus
                        ' Passing "BoningEntryStatus" directs Fill to the DataTable of that name
                        ' in the data set. If the typed data set has no table with that name, Fill
                        ' creates one.
                        daPcs.Fill(GetDataSet, "BoningEntryStatus")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a <see cref="clsDsBoningEntryStatus" /> containing the data in this table sorted by "strOrderBy".
    ''' </summary>
    ''' <param name="strOrderBy">Order by clause to sort the data returned</param>
    ''' <returns><see cref="clsDsBoningEntryStatus" /></returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsBoningEntryStatus
        Try
            Dim strSelectQuery As String
            ' An invalid sort throws before any connection is opened. The exception is wrapped by
            ' the Catch below like any other error.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New System.ArgumentException("Invalid order by clause: " & strOrderBy)
            strSelectQuery = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus] ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdPcs As New SqlCommand(strSelectQuery, scConnection)
                    cmdPcs.CommandTimeout = 30
                    Using daPcs As New SqlDataAdapter(cmdPcs)
                        GetDataSetSort = New clsDsBoningEntryStatus
                        daPcs.Fill(GetDataSetSort, "BoningEntryStatus")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a <see cref="clsDsBoningEntryStatus" /> containing the data in this table based on the passed values.
    ''' </summary>
    ''' <param name="aspParams">Parameters to the WHERE clause, each named '@' followed by a column name.</param>
    ''' <returns><see cref="clsDsBoningEntryStatus" /></returns>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsBoningEntryStatus

        Try
            Dim strSelectQuery As String
            Dim aryWhereClauses As New List(Of String)
            strSelectQuery = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Unlike the Like variants, this method uses equality for every value, so a String
                ' must match a column value exactly and % has no wildcard meaning.
                aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            ' Conditions are joined with AND, so each additional parameter narrows the result
            ' further.
            If aryWhereClauses.Count > 0 Then strSelectQuery &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdPcs As New SqlCommand(strSelectQuery, scConnection)
                    cmdPcs.CommandTimeout = 30
                    ' These are the same parameter objects whose names were written into the WHERE
                    ' text, so every placeholder in the SQL has a bound value.
                    cmdPcs.Parameters.AddRange(aspParams)
                    Using daPcs As New SqlDataAdapter(cmdPcs)
                        GetDataSet = New clsDsBoningEntryStatus
                        daPcs.Fill(GetDataSet, "BoningEntryStatus")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <see cref="clsDsBoningEntryStatus" /> containing the data in this table based on the passed values for a complete sort.
    ''' </summary>
    ''' <param name="strOrderBy">Order by clause to sort the data returned</param>
    ''' <param name="aspParams">Parameters to the WHERE clause, each named '@' followed by a column name.</param>
    ''' <returns><see cref="clsDsBoningEntryStatus" /></returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsBoningEntryStatus

        Try
            Dim strSelectQuery As String
            Dim aryWhereClauses As New List(Of String)
            strSelectQuery = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Equality only, as in the unsorted GetDataSet overload that takes parameters.
                aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            If aryWhereClauses.Count > 0 Then strSelectQuery &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
            ' The sort check runs after the parameter loop, so a missing "@" is reported before an
            ' invalid sort.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New System.ArgumentException("Invalid order by clause: " & strOrderBy)
            strSelectQuery &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdPcs As New SqlCommand(strSelectQuery, scConnection)
                    cmdPcs.CommandTimeout = 30
                    cmdPcs.Parameters.AddRange(aspParams)
                    Using daPcs As New SqlDataAdapter(cmdPcs)
                        GetDataSetSort = New clsDsBoningEntryStatus
                        ' The rows go into the typed data set under the table name
                        ' "BoningEntryStatus", in the order given by strOrderBy.
                        daPcs.Fill(GetDataSetSort, "BoningEntryStatus")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <see cref="clsDsBoningEntryStatus" /> containing the data in this table based on the passed values and "Like" comparisons based on strings.
    ''' </summary>
    ''' <param name="aspParams">Parameters to the WHERE clause, each named '@' followed by a column name.</param>
    ''' <returns><see cref="clsDsBoningEntryStatus" /></returns>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsBoningEntryStatus

        Try
            Dim strSelectQuery As String
            Dim aryWhereClauses As New List(Of String)
            strSelectQuery = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same rule as GetDataTableLikeSort: String values use LIKE and all others use
                ' equality. The result differs only in being wrapped in the typed data set.
                If TypeOf spParam.Value Is String Then
                    aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters, this returns the whole table unsorted.
            If aryWhereClauses.Count > 0 Then strSelectQuery &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdPcs As New SqlCommand(strSelectQuery, scConnection)
                    cmdPcs.CommandTimeout = 30
                    ' The caller's parameter objects become attached to this command, so the rule
                    ' about passing new parameter objects on each call applies here too.
                    cmdPcs.Parameters.AddRange(aspParams)
                    Using daPcs As New SqlDataAdapter(cmdPcs)
                        GetDataSetLike = New clsDsBoningEntryStatus
                        daPcs.Fill(GetDataSetLike, "BoningEntryStatus")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <see cref="clsDsBoningEntryStatus" /> containing the data in this table based on the passed values and "Like" comparisons based on strings.
    ''' </summary>
    ''' <param name="strOrderBy">Order by clause to sort the data returned</param>
    ''' <param name="aspParams">Parameters to the WHERE clause, each named '@' followed by a column name.</param>
    ''' <returns><see cref="clsDsBoningEntryStatus" /></returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsBoningEntryStatus

        Try
            Dim strSelectQuery As String
            Dim aryWhereClauses As New List(Of String)
            strSelectQuery = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aryWhereClauses.Count > 0 Then strSelectQuery &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
            ' Validated after the WHERE clause is built, and the resulting ArgumentException is
            ' wrapped by the Catch below.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New System.ArgumentException("Invalid order by clause: " & strOrderBy)
            strSelectQuery &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdPcs As New SqlCommand(strSelectQuery, scConnection)
                    cmdPcs.CommandTimeout = 30
                    cmdPcs.Parameters.AddRange(aspParams)
                    Using daPcs As New SqlDataAdapter(cmdPcs)
                        GetDataSetLikeSort = New clsDsBoningEntryStatus
                        ' Combines LIKE filtering with the validated sort in a single round trip.
                        daPcs.Fill(GetDataSetLikeSort, "BoningEntryStatus")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <see cref="clsDsBoningEntryStatus" /> containing the data in this table based on the primary key.
    ''' </summary>
    ''' <returns><see cref="clsDsBoningEntryStatus" /></returns>
    Friend Shared Function GetDataSet(ByVal lngfldBoningEntryStatusID As Long) As clsDsBoningEntryStatus

        Try
            Dim strSelectQuery As String
            ' Same key lookup as GetDataTable, but the rows are returned inside the typed data
            ' set.
            strSelectQuery = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus] WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdPcs As New SqlCommand(strSelectQuery, scConnection)
                    cmdPcs.CommandTimeout = 30
                    ' The key is bound as bigint, and SQL Server converts it as needed to compare
                    ' with the column.
                    cmdPcs.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)
                    Using daPcs As New SqlDataAdapter(cmdPcs)
                        GetDataSet = New clsDsBoningEntryStatus
                        daPcs.Fill(GetDataSet, "BoningEntryStatus")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <see cref="clsDsBoningEntryStatus" /> containing the data in this table based on the primary key.
    ''' </summary>
    ''' <param name="strOrderBy">Order by clause to sort the data returned</param>
    ''' <returns><see cref="clsDsBoningEntryStatus" /></returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldBoningEntryStatusID As Long) As clsDsBoningEntryStatus

        Try
            Dim strSelectQuery As String
            If Not IsSafeOrderBy(strOrderBy) Then Throw New System.ArgumentException("Invalid order by clause: " & strOrderBy)
            ' Validation above runs first, so an unsafe sort never reaches this concatenation.
            strSelectQuery = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus] WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdPcs As New SqlCommand(strSelectQuery, scConnection)
                    cmdPcs.CommandTimeout = 30
                    cmdPcs.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)
                    Using daPcs As New SqlDataAdapter(cmdPcs)
                        GetDataSetSort = New clsDsBoningEntryStatus
                        ' A key that matches nothing leaves the data set's BoningEntryStatus table
                        ' empty.
                        daPcs.Fill(GetDataSetSort, "BoningEntryStatus")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <see cref="clsDsBoningEntryStatus" /> containing the data in this table based on the primary key.
    ''' </summary>
    ''' <returns><see cref="clsDsBoningEntryStatus" /></returns>
    Friend Shared Function GetRecord(ByVal lngfldBoningEntryStatusID As Long) As clsDsBoningEntryStatus

        Try
            Dim strSelectQuery As String
            ' This query and the key binding are the same as in GetDataSet(Long), and the result
            ' is returned as the typed data set.
            strSelectQuery = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus] WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdPcs As New SqlCommand(strSelectQuery, scConnection)
                    cmdPcs.CommandTimeout = 30
                    cmdPcs.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)
                    Using daPcs As New SqlDataAdapter(cmdPcs)
                        GetRecord = New clsDsBoningEntryStatus
                        ' Zero rows here means that no record has this key.
                        daPcs.Fill(GetRecord, "BoningEntryStatus")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBoningEntryStatus.GetRecord: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <see cref="clsDsBoningEntryStatus" /> containing the data in this table based on the passed values.
    ''' </summary>
    ''' <param name="aspParams">Parameters to the WHERE clause, each named '@' followed by a column name.</param>
    ''' <returns><see cref="clsDsBoningEntryStatus" /></returns>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsBoningEntryStatus

        Try
            Dim strSelectQuery As String
            Dim aryWhereClauses As New List(Of String)
            strSelectQuery = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Every value is compared with "=", so this overload finds records by exact column
                ' values.
                aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
            Next

            ' Passing no parameters gives a query with no WHERE clause, which returns every
            ' record.
            If aryWhereClauses.Count > 0 Then strSelectQuery &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdPcs As New SqlCommand(strSelectQuery, scConnection)
                    cmdPcs.CommandTimeout = 30
                    ' The parameter names in the collection must match the placeholders written
                    ' into the WHERE text just above, and the "@" check in the loop ensures that
                    ' each placeholder is one.
                    cmdPcs.Parameters.AddRange(aspParams)
                    Using daPcs As New SqlDataAdapter(cmdPcs)
                        GetRecord = New clsDsBoningEntryStatus
                        daPcs.Fill(GetRecord, "BoningEntryStatus")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbBoningEntryStatus.GetRecord: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a <see cref="clsDsBoningEntryStatus" /> containing the data in this table based on "Like" comparisons based on strings.
    ''' </summary>
    ''' <param name="aspParams">Parameters to the WHERE clause, each named '@' followed by a column name.</param>
    ''' <returns><see cref="clsDsBoningEntryStatus" /></returns>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsBoningEntryStatus

        Try
            Dim strSelectQuery As String
            Dim aryWhereClauses As New List(Of String)
            strSelectQuery = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only values whose runtime type is String are switched to LIKE, so a number
                ' passed as text is also compared with LIKE.
                If TypeOf spParam.Value Is String Then
                    aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aryWhereClauses.Count > 0 Then strSelectQuery &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdPcs As New SqlCommand(strSelectQuery, scConnection)
                    cmdPcs.CommandTimeout = 30
                    ' Binds the caller's parameters to the placeholders built in the loop.
                    cmdPcs.Parameters.AddRange(aspParams)
                    Using daPcs As New SqlDataAdapter(cmdPcs)
                        GetRecordLike = New clsDsBoningEntryStatus
                        daPcs.Fill(GetRecordLike, "BoningEntryStatus")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures are reported with the GetRecord prefix and the original exception attached
            ' as InnerException.
            Throw New System.ApplicationException("clsDbBoningEntryStatus.GetRecord: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the first <see cref="clsDrBoningEntryStatus" /> in this table, or Nothing if the table is empty.
    ''' </summary>
    ''' <param name="scConnection">Open connection to use for the query</param>
    ''' <returns><see cref="clsDrBoningEntryStatus" /></returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrBoningEntryStatus

        ' Starts as Nothing so that an empty table returns Nothing instead of a row.
        GetDataRow = Nothing
        Try
            Dim strSelectQuery As String
            ' The query has no WHERE and no ORDER BY, so the row returned as "first" depends on
            ' the order in which the server returns rows.
            strSelectQuery = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            ' Uses the caller's connection and neither opens, closes nor disposes it, so the
            ' caller keeps ownership of the connection.
            Using cmdPcs As New SqlCommand(strSelectQuery, scConnection)
                cmdPcs.CommandTimeout = 30
                Using daPcs As New SqlDataAdapter(cmdPcs)
                    Using dt As New clsDtBoningEntryStatus
                        ' SqlDataAdapter.Fill opens the connection itself if it is closed and
                        ' closes it again afterwards, leaving the connection in the same state it
                        ' was passed in.
                        daPcs.Fill(dt)
                        ' Rows(0) is typed as DataRow, and the assignment narrows it to
                        ' clsDrBoningEntryStatus. This compiles because Option Strict is Off, and
                        ' a row of another type would raise an InvalidCastException that the Catch
                        ' below wraps.
                        If dt.Rows.Count > 0 Then GetDataRow = dt.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unchanged here as well.
            Throw
        Catch ex As Exception
            ' Other failures, including a connection the caller left unusable, are wrapped with
            ' the GetDataRow prefix and the original exception as InnerException.
            Throw New System.ApplicationException("clsDbBoningEntryStatus.GetDataRow: Error retrieving data from table ""BoningEntryStatus"": " & ex.Message, ex)
        End Try

    End Function

#End Region

End Class
