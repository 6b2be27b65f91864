' Reads rows of the LogType table (fldLogTypeID, fldLogTypeDescription, fldLogTypeActive) over a
' SqlConnection the caller supplies, and returns them as a typed clsDtLogType table or as a
' clsDsLogType data set. Filtered overloads turn each SqlParameter's name into a column test, so
' "@fldLogTypeActive" yields "[fldLogTypeActive] = @fldLogTypeActive", and join the tests with
' AND. The Like variants use LIKE instead of = for string values. Sort overloads check the
' caller's order string against SortListOrBlankPattern before appending it, some directly and some
' through OrderByTerm. Every method sets a 30 second timeout, lets SqlDataAdapter.Fill run the
' query, and wraps any failure except a thread abort in an ApplicationException.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Imports PlantControlSystemManager.clsDbLogType.clsDsLogType

Partial Friend NotInheritable Class clsDbLogType

#Region "Load methods"
    ''' <summary>
    ''' Returns a data table from the LogType table
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtLogType
        ' With no parameters the loop adds nothing and the whole table is returned. Each parameter
        ' narrows the result further, because all conditions are joined with AND.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            For Each spParam As SqlParameter In aspParams
                ' The name is checked before any SQL is built because it does double duty:
                ' stripped of '@' it becomes the bracketed column name, and kept whole it is the
                ' placeholder the value binds to. The exception thrown here is caught below and
                ' wrapped again, so callers see the generic retrieval message with this text
                ' appended.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends, so "@fldLogTypeID" gives "[fldLogTypeID] =
                ' @fldLogTypeID". The parameter name must therefore spell a LogType column
                ' exactly, or the server rejects the statement when Fill runs.
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                ' Two parameters, @fldLogTypeActive and @fldLogTypeDescription, produce " WHERE
                ' [fldLogTypeActive] = @fldLogTypeActive AND [fldLogTypeDescription] =
                ' @fldLogTypeDescription".
                Dim strWhere As String = Join(astrWhere.ToArray(), " AND ")
                strSql &= " WHERE " & strWhere
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                ' The timeout is in seconds and applies to running the query and reading its rows.
                scCommand.CommandTimeout = 30

                ' The caller's SqlParameter objects become members of this command's collection.
                ' ADO.NET refuses to add a parameter that already belongs to another collection,
                ' so callers need fresh parameter instances for each call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtData As New clsDtLogType()
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' and leaves an already open connection open, so the caller keeps control of
                    ' its lifetime. When no rows match, the table comes back empty and no
                    ' exception is raised.
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not buried inside the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is also copied
            ' into the new one so a log that shows only the outer message still carries the cause.
            Throw New ApplicationException("clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data table from the LogType table
    ''' </summary>
    ''' <param name="strOrderBy">Name of SQL field to order data by</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtLogType
        ' Filters the same way as GetDataTable and adds an optional sort. The WHERE clause is
        ' built first so that ORDER BY lands after it in the statement.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                Dim strWhere As String = Join(astrWhere.ToArray(), " AND ")
                strSql &= " WHERE " & strWhere
            End If
            ' The pattern allows only column names, each with an optional ASC or DESC, as in
            ' "[fldLogTypeDescription] DESC, fldLogTypeID". Quotes, semicolons, dashes and
            ' parentheses are rejected, so sorting on function calls or expressions is not
            ' possible.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' Both Nothing and an empty string leave the query unsorted, so rows arrive in
            ' whatever order the server returns them. A non-empty string that passed the check is
            ' appended verbatim: "fldLogTypeDescription DESC" gives "... ORDER BY
            ' fldLogTypeDescription DESC".
            If Not String.IsNullOrEmpty(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Bind the values only after the text is final. The placeholders in the WHERE
                ' clause are the same names carried by these parameters.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtData As New clsDtLogType()
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data table using LIKE filtering from the LogType table
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtLogType
        ' Unlike GetDataTable, the operator is chosen per parameter from the runtime type of its
        ' value.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values get LIKE so the caller can pass wildcards: a value of "%Pump%" for
                ' @fldLogTypeDescription matches any description containing that text. A string
                ' without wildcards then acts almost like equality. Any other value, including
                ' DBNull.Value and Nothing, takes the = branch. The value's type decides, not the
                ' parameter's SqlDbType.
                If TypeOf (spParam.Value) Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                Dim strWhere As String = Join(astrWhere.ToArray(), " AND ")
                strSql &= " WHERE " & strWhere
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' Values are sent as given and no wildcards are added here. A plain string
                ' therefore matches only when the whole column value fits the pattern.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtData As New clsDtLogType()
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data table using LIKE filtering from the LogType table
    ''' </summary>
    ''' <param name="strOrderBy">Name of SQL field to order data by</param>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtLogType
        ' Combines the LIKE filtering of GetDataTableLike with a sort taken through OrderByTerm.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                Dim strWhere As String = Join(astrWhere.ToArray(), " AND ")
                strSql &= " WHERE " & strWhere
            End If
            ' Nothing skips the pattern check and goes straight to OrderByTerm.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' ORDER BY is appended here without the empty-string test used in GetDataTableSort.
            ' The statement is therefore valid only when OrderByTerm yields a non-empty term for
            ' its input, Nothing and "" included. Otherwise the server reports a syntax error,
            ' which surfaces wrapped in the ApplicationException below.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtData As New clsDtLogType()
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data table from the LogType table
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldLogTypeID As Long) As clsDtLogType
        ' Selects by a single fldLogTypeID. An ID with no row gives an empty table, not an error.
        Try
            Dim strSql As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Long, so the ID is sent as bigint.
                scCommand.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtData As New clsDtLogType()
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data table from the LogType table
    ''' </summary>
    ''' <param name="strOrderBy">Name of SQL field to order data by</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldLogTypeID As Long) As clsDtLogType
        Try
            ' Here the order string is checked before the SQL text exists, whereas the
            ' parameter-list sort overloads build the WHERE clause first. The outcome is the same
            ' because nothing reaches the server until Fill.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' The sort goes through OrderByTerm and ORDER BY is always present, so the same
            ' non-empty rule as in GetDataTableLikeSort applies.
            Dim strSql As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtData As New clsDtLogType()
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataTable: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set from the LogType table
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsLogType
        ' No filter: every row of LogType is loaded.
        Try
            Dim strSql As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsLogType
                    ' Fill loads the rows into the data set table named "LogType", so callers
                    ' reach the rows afterwards by that name.
                    sdaAdapter.Fill(dsData, "LogType")
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set from the LogType table
    ''' </summary>
    ''' <param name="strOrderBy">Name of SQL field to order data by</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsLogType
        Try
            ' Nothing skips the check, and any other value must match the pattern. Once accepted,
            ' an empty string still adds no ORDER BY because of the IsNullOrEmpty test below.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            Dim strSql As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"
            ' This overload appends the caller's string itself, while GetDataSetSort with
            ' parameters appends the result of OrderByTerm.
            If Not String.IsNullOrEmpty(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsLogType
                    sdaAdapter.Fill(dsData, "LogType")
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set from the LogType table
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsLogType
        ' Builds the WHERE clause the same way as GetDataTable with parameters, but returns a
        ' clsDsLogType. A call with only a connection binds to the GetDataSet overload without a
        ' ParamArray, which gives the same unfiltered rows.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                Dim strWhere As String = Join(astrWhere.ToArray(), " AND ")
                strSql &= " WHERE " & strWhere
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' The parameter objects are attached to this command, so the rule of fresh
                ' instances per call applies here too.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsLogType
                    sdaAdapter.Fill(dsData, "LogType")
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set from the LogType table
    ''' </summary>
    ''' <param name="strOrderBy">Name of SQL field to order data by</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsLogType
        ' Equality filtering plus a sort. The WHERE clause is complete before the order string is
        ' examined.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                Dim strWhere As String = Join(astrWhere.ToArray(), " AND ")
                strSql &= " WHERE " & strWhere
            End If
            ' Only column names, each with an optional ASC or DESC, pass.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' ORDER BY is always appended through OrderByTerm, so an empty result from it would
            ' leave "ORDER BY " with nothing after it and the statement would fail.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsLogType
                    sdaAdapter.Fill(dsData, "LogType")
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set from the LogType table using LIKE filtering
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsLogType
        ' Uses the LIKE filtering of GetDataTableLike and returns the rows in a data set.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' "Alarm%" as a string value would match descriptions that begin with that text,
                ' while a Long value for @fldLogTypeID would compare with =.
                If TypeOf (spParam.Value) Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                Dim strWhere As String = Join(astrWhere.ToArray(), " AND ")
                strSql &= " WHERE " & strWhere
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' A caller that mixes string and numeric parameters gets LIKE for some columns and
                ' = for others in the same WHERE clause.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsLogType
                    sdaAdapter.Fill(dsData, "LogType")
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set from the LogType table using LIKE filtering
    ''' </summary>
    ''' <param name="strOrderBy">Name of SQL field to order data by</param>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsLogType
        ' LIKE filtering with a sort, returned in a data set. The order string goes through the
        ' same check and OrderByTerm rule as GetDataTableLikeSort.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                Dim strWhere As String = Join(astrWhere.ToArray(), " AND ")
                strSql &= " WHERE " & strWhere
            End If
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' As in the other OrderByTerm overloads, ORDER BY is always written here.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsLogType
                    sdaAdapter.Fill(dsData, "LogType")
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set from the LogType table
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngfldLogTypeID As Long) As clsDsLogType
        ' Loads the rows with a given fldLogTypeID into a data set. When no row has that ID, the
        ' LogType table in the result holds zero rows.
        Try
            Dim strSql As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' The name passed here must match the @fldLogTypeID placeholder in the text above,
                ' or the server reports an undeclared variable.
                scCommand.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsLogType
                    sdaAdapter.Fill(dsData, "LogType")
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set from the LogType table
    ''' </summary>
    ''' <param name="strOrderBy">Name of SQL field to order data by</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldLogTypeID As Long) As clsDsLogType
        ' The sort is validated first, and the ID filter is fixed in the text that follows.
        Try
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' With one ID there is normally little to order, but OrderByTerm still must return a
            ' usable term because ORDER BY is written unconditionally.
            Dim strSql As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsLogType
                    sdaAdapter.Fill(dsData, "LogType")
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetDataSet: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns record based on the table's primary key
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngfldLogTypeID As Long) As clsDsLogType
        ' Runs the same query as GetDataSet for one ID and returns a data set, not a single row
        ' object. When the ID does not exist, the LogType table in the result holds no rows.
        Try
            Dim strSql As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                ' The ID is bound as a parameter rather than pasted into the text, so only the
                ' value changes between calls.
                scCommand.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsLogType
                    sdaAdapter.Fill(dsData, "LogType")
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetRecord: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns records matching the given parameters
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsLogType
        ' Can return many rows: with loose parameters every matching row is loaded, and with none
        ' at all the whole table is returned.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same column-from-name rule as the other filtered methods: "@fldLogTypeActive"
                ' becomes "[fldLogTypeActive] = @fldLogTypeActive".
                astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                Dim strWhere As String = Join(astrWhere.ToArray(), " AND ")
                strSql &= " WHERE " & strWhere
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsLogType
                    sdaAdapter.Fill(dsData, "LogType")
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.GetRecord: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns records matching the given parameters using LIKE filtering
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsLogType
        ' LIKE counterpart of GetRecord with parameters. String values may carry wildcards, and
        ' all other values compare with =.
        Try
            Dim astrWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive] FROM [LogType]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the value alone, so a number passed as a string, such as
                ' "5", is matched with LIKE.
                If TypeOf (spParam.Value) Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                Dim strWhere As String = Join(astrWhere.ToArray(), " AND ")
                strSql &= " WHERE " & strWhere
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsLogType
                    sdaAdapter.Fill(dsData, "LogType")
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors are reported under the GetRecord prefix, with the original exception kept as
            ' InnerException.
            Throw New ApplicationException("clsDbLogType.GetRecord: Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function
#End Region

End Class
