' Reads rows of the ProductSelection table (index, code and description columns) into typed data
' sets, data tables or single rows. The data-set and record methods open and close their own
' connection from Connection.PcsConnectionString. The data-row and data-table methods run on a
' connection the caller passes in and leave that connection to the caller. Filters come either as
' fixed index-and-code arguments or as SqlParameter lists: each name, without its '@', becomes a
' column name in a WHERE clause joined with AND, and the Like variants compare string values with
' LIKE and all other values with '='. Sorted variants append an ORDER BY built by OrderByTerm, and
' every method wraps failures in an ApplicationException that keeps the original as its inner
' exception, except ThreadAbortException, which passes through unchanged.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductSelection
#Region "Methods"

#Region "GetDataSet Methods"

    ''' <summary>
    ''' Returns a new clsDsProductSelection holding the ProductSelection rows that match all
    ''' supplied parameters. With no parameters the query has no WHERE clause and returns the whole
    ''' table. Each parameter name must be '@' followed by an existing column name, because the
    ''' column in the clause is taken from that name.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSelection

        ' Stays Nothing only when an exception is thrown, and then it is never returned. A
        ' successful query with no matches returns a data set whose table is empty.
        Dim dsDs As clsDsProductSelection = Nothing

        Try

            Dim strSql As String
            Dim oParam As SqlParameter
            ' Holds one condition per parameter; they are joined with AND after the loop.
            Dim alWhere As New List(Of String)

            strSql = "SELECT " & _
                         "[fldProductSelectionIndex], " & _
                         "[fldProductSelectionCode], " & _
                         "[fldProductSelectionDescription] " & _
                     "FROM [ProductSelection]"

            For Each oParam In aspParams
                ' The parameter name doubles as the column name, so a missing '@' is rejected
                ' before any SQL is built. This exception is raised inside the Try, so the general
                ' handler below catches it and callers receive it as the InnerException of the
                ' wrapping ApplicationException.
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        oParam.ParameterName)
                End If

                ' String values use LIKE so callers can put % or _ wildcards in the value itself.
                ' For example, the value "AB%" on @fldProductSelectionCode matches codes starting
                ' with AB. Any other value type, including DBNull or Nothing, uses '='.
                If TypeOf oParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so "@fldProductSelectionCode"
                    ' becomes [fldProductSelectionCode]. The parameter itself keeps its '@' name
                    ' for binding.
                    alWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & oParam.ParameterName)
                Else
                    alWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & oParam.ParameterName)
                End If
            Next
            If alWhere.Count > 0 Then
                ' With two parameters the text ends in "FROM [ProductSelection] WHERE
                ' [fldProductSelectionIndex] = @fldProductSelectionIndex AND
                ' [fldProductSelectionCode] LIKE @fldProductSelectionCode".
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            ' This method owns its connection: it is opened here and disposed by the Using block,
            ' even when Fill throws.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' The timeout is in seconds and applies to the single SELECT.
                    scCommand.CommandTimeout = 30

                    ' The caller's SqlParameter objects are added as they are, so their values and
                    ' types reach the server unchanged. SqlClient refuses to add a parameter that
                    ' already belongs to another command's collection, so pass new SqlParameter
                    ' objects on each call.
                    scCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        dsDs = New clsDsProductSelection
                        ' Rows go into the data set's table named "ProductSelection", and Fill
                        ' creates a table with that name if the data set has none.
                        daAdapter.Fill(dsDs, "ProductSelection")
                    End Using
                End Using
                ' Closes explicitly before the Using block disposes the connection; disposal would
                ' also close it.
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException

            ' Rethrown unwrapped so a thread abort keeps its own type instead of becoming an
            ' ApplicationException.
            Throw

        Catch exError As Exception

            ' The original exception is kept as InnerException, and its message is appended to
            ' this one.
            Throw New ApplicationException( _
                "clsDbProductSelection.GetDataSet: Error retrieving data from table ""ProductSelection"": " & _
                    exError.Message, exError)

        End Try

        Return dsDs

    End Function

    ''' <summary>
    ''' Same filtering as GetDataSetLike, but sorted. strOrderBy is placed into the SQL text as
    ''' written, e.g. "[fldProductSelectionCode] DESC". It must be a valid ORDER BY list, and an
    ''' empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSelection

        Dim dsDs As clsDsProductSelection = Nothing

        Try

            Dim strSql As String
            Dim oParam As SqlParameter
            Dim alWhere As New List(Of String)

            strSql = "SELECT " & _
                         "[fldProductSelectionIndex], " & _
                         "[fldProductSelectionCode], " & _
                         "[fldProductSelectionDescription] " & _
                     "FROM [ProductSelection]"

            ' Builds the WHERE clause the same way GetDataSetLike does: '@' is required, string
            ' values use LIKE and all other values use '='.
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        oParam.ParameterName)
                End If

                If TypeOf oParam.Value Is String Then
                    alWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & oParam.ParameterName)
                Else
                    alWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & oParam.ParameterName)
                End If
            Next
            If alWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            ' ORDER BY is appended after the optional WHERE clause, as SQL requires, using the
            ' text that OrderByTerm returns for strOrderBy.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' The parameter objects become part of this command's collection, so they
                    ' can't be reused in another call.
                    scCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        dsDs = New clsDsProductSelection
                        daAdapter.Fill(dsDs, "ProductSelection")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException( _
                "clsDbProductSelection.GetDataSet: Error retrieving data from table ""ProductSelection"": " & _
                    exError.Message, exError)

        End Try

        Return dsDs

    End Function

    ''' <summary>
    ''' Returns a data set with the rows whose index and code both equal the arguments. The method
    ''' opens and closes its own connection. Both values are always bound, so this overload has no
    ''' unfiltered form.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal intfldProductSelectionIndex As Integer, ByVal strfldProductSelectionCode As String) As clsDsProductSelection

        Dim dsDs As clsDsProductSelection = Nothing

        Try

            Dim strSql As String

            ' The filter is fixed text; only the two parameter values vary between calls.
            strSql = "SELECT " & _
                         "[fldProductSelectionIndex], " & _
                         "[fldProductSelectionCode], " & _
                         "[fldProductSelectionDescription] " & _
                     "FROM [ProductSelection] " & _
                     "WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue takes the SQL type from the .NET value, so the Integer binds as
                    ' int and the String as nvarchar.
                    scCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
                    scCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        dsDs = New clsDsProductSelection
                        daAdapter.Fill(dsDs, "ProductSelection")
                    End Using
                End Using
                ' The connection is closed here and then disposed at End Using.
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            ' Wraps the failure, keeping the original exception as InnerException.
            Throw New ApplicationException( _
                "clsDbProductSelection.GetDataSet: Error retrieving data from table ""ProductSelection"": " & _
                    exError.Message, exError)

        End Try

        Return dsDs

    End Function

    ''' <summary>
    ''' Uses the same key filter as GetDataSet and adds ORDER BY. Because both columns are matched
    ''' with '=', the sort only affects rows that share the same index and code.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intfldProductSelectionIndex As Integer, ByVal strfldProductSelectionCode As String) As clsDsProductSelection

        Dim dsDs As clsDsProductSelection = Nothing

        Try

            Dim strSql As String

            ' ORDER BY has to follow the WHERE clause in the same statement, so the OrderByTerm
            ' result is concatenated at the very end of the fixed text.
            strSql = "SELECT " & _
                         "[fldProductSelectionIndex], " & _
                         "[fldProductSelectionCode], " & _
                         "[fldProductSelectionDescription] " & _
                     "FROM [ProductSelection] " & _
                     "WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The parameter names here must match the placeholders in the SQL text above
                    ' exactly, including the '@'.
                    scCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
                    scCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        dsDs = New clsDsProductSelection
                        daAdapter.Fill(dsDs, "ProductSelection")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException( _
                "clsDbProductSelection.GetDataSet: Error retrieving data from table ""ProductSelection"": " & _
                    exError.Message, exError)

        End Try

        Return dsDs

    End Function

    ''' <summary>
    ''' Runs the same index-and-code query as GetDataSet and returns the data set rather than a
    ''' single row. The ProductSelection table in it is empty when no row has that pair.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal intfldProductSelectionIndex As Integer, ByVal strfldProductSelectionCode As String) As clsDsProductSelection

        Dim dsDs As clsDsProductSelection = Nothing

        Try

            Dim strSql As String

            strSql = "SELECT " & _
                         "[fldProductSelectionIndex], " & _
                         "[fldProductSelectionCode], " & _
                         "[fldProductSelectionDescription] " & _
                     "FROM [ProductSelection] " & _
                     "WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

            ' Opens a connection of its own, separate from any connection a caller may hold.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
                    scCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        dsDs = New clsDsProductSelection
                        daAdapter.Fill(dsDs, "ProductSelection")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException( _
                "clsDbProductSelection.GetRecord: Error retrieving data from table ""ProductSelection"": " & _
                    exError.Message, exError)

        End Try

        Return dsDs

    End Function

    ''' <summary>
    ''' Every parameter becomes an '=' condition whatever its value type, unlike the Like variants.
    ''' A string value such as "AB%" is therefore compared literally, not as a pattern.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSelection

        Dim dsDs As clsDsProductSelection = Nothing

        Try

            Dim strSql As String
            Dim oParam As SqlParameter
            Dim alWhere As New List(Of String)

            strSql = "SELECT " & _
                         "[fldProductSelectionIndex], " & _
                         "[fldProductSelectionCode], " & _
                         "[fldProductSelectionDescription] " & _
                     "FROM [ProductSelection]"

            For Each oParam In aspParams
                ' A name without '@' is rejected here, and the exception reaches callers wrapped
                ' by the handler below.
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        oParam.ParameterName)
                End If

                ' For example, @fldProductSelectionIndex with value 5 gives
                ' [fldProductSelectionIndex] = @fldProductSelectionIndex, and the 5 travels only
                ' as the bound value.
                alWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & oParam.ParameterName)
            Next
            If alWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Binds the caller's parameter objects to this command; they stay attached to
                    ' its collection.
                    scCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        dsDs = New clsDsProductSelection
                        daAdapter.Fill(dsDs, "ProductSelection")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException( _
                "clsDbProductSelection.GetRecord: Error retrieving data from table ""ProductSelection"": " & _
                    exError.Message, exError)

        End Try

        Return dsDs

    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSetLike and returns the full data set: string parameters use
    ''' LIKE, all others use '=', and an empty list returns every row.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSelection

        Dim dsDs As clsDsProductSelection = Nothing

        Try

            Dim strSql As String
            Dim oParam As SqlParameter
            Dim alWhere As New List(Of String)

            strSql = "SELECT " & _
                         "[fldProductSelectionIndex], " & _
                         "[fldProductSelectionCode], " & _
                         "[fldProductSelectionDescription] " & _
                     "FROM [ProductSelection]"

            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        oParam.ParameterName)
                End If

                ' The value's runtime type, not the parameter's declared SqlDbType, decides
                ' between LIKE and '='.
                If TypeOf oParam.Value Is String Then
                    alWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & oParam.ParameterName)
                Else
                    alWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & oParam.ParameterName)
                End If
            Next
            If alWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Each placeholder written into the WHERE clause is satisfied by the parameter
                    ' with that exact name.
                    scCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        dsDs = New clsDsProductSelection
                        daAdapter.Fill(dsDs, "ProductSelection")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException( _
                "clsDbProductSelection.GetRecord: Error retrieving data from table ""ProductSelection"": " & _
                    exError.Message, exError)

        End Try

        Return dsDs

    End Function

#End Region

#Region "GetDataRow Methods"

    ''' <summary>
    ''' Returns the first row of the unfiltered table, or Nothing if the table is empty. With no
    ''' ORDER BY, SQL Server does not guarantee which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrProductSelection

        Dim drDr As clsDrProductSelection = Nothing

        Try

            Dim strSql As String

            strSql = "SELECT " & _
                         "[fldProductSelectionIndex], " & _
                         "[fldProductSelectionCode], " & _
                         "[fldProductSelectionDescription] " & _
                     "FROM [ProductSelection]"

            ' Uses the caller's connection and neither opens nor closes it here.
            ' SqlDataAdapter.Fill opens a closed connection for the call and closes it again
            ' afterwards, and leaves an open connection open.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The typed table is only a buffer for Fill; it is disposed at End Using after
                    ' the first row has been taken from it.
                    Using dtDt As New clsDtProductSelection
                        daAdapter.Fill(dtDt)
                        ' Fill loads every row, but only row 0 is kept. The cast expects the typed
                        ' table's rows to be clsDrProductSelection. With zero rows, drDr stays
                        ' Nothing.
                        If dtDt.Rows.Count > 0 Then drDr = CType(dtDt.Rows(0), clsDrProductSelection)
                    End Using
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            ' Any failure, including a connection that can't be opened, arrives here and is
            ' wrapped.
            Throw New ApplicationException( _
                "clsDbProductSelection.GetDataRow: Error retrieving data from table ""ProductSelection"": " & _
                    exError.Message, exError)

        End Try

        Return drDr

    End Function

    ''' <summary>
    ''' Returns the first row matching all parameters, comparing each with '=', or Nothing when none
    ''' match. With an empty parameter list it reads the same unfiltered query as the
    ''' single-argument overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDrProductSelection

        Dim drDr As clsDrProductSelection = Nothing

        Try

            Dim strSql As String
            Dim oParam As SqlParameter
            Dim alWhere As New List(Of String)

            strSql = "SELECT " & _
                         "[fldProductSelectionIndex], " & _
                         "[fldProductSelectionCode], " & _
                         "[fldProductSelectionDescription] " & _
                     "FROM [ProductSelection]"

            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        oParam.ParameterName)
                End If

                ' '=' is used for every value type here, so % and _ in a string value have no
                ' special meaning.
                alWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & oParam.ParameterName)
            Next
            If alWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameters must be new to this call, because a SqlParameter can't be added
                ' to a second command's collection.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtDt As New clsDtProductSelection
                        daAdapter.Fill(dtDt)
                        ' When several rows match, only the first one returned is kept and the
                        ' rest are discarded.
                        If dtDt.Rows.Count > 0 Then drDr = CType(dtDt.Rows(0), clsDrProductSelection)
                    End Using
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException( _
                "clsDbProductSelection.GetDataRow: Error retrieving data from table ""ProductSelection"": " & _
                    exError.Message, exError)

        End Try

        Return drDr

    End Function

    ''' <summary>
    ''' Works like GetDataRow with parameters, except that string values are compared with LIKE. A
    ''' pattern can therefore match many rows, and only the first one the server returns is kept.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDrProductSelection

        Dim drDr As clsDrProductSelection = Nothing

        Try

            Dim strSql As String
            Dim oParam As SqlParameter
            Dim alWhere As New List(Of String)

            strSql = "SELECT " & _
                         "[fldProductSelectionIndex], " & _
                         "[fldProductSelectionCode], " & _
                         "[fldProductSelectionDescription] " & _
                     "FROM [ProductSelection]"

            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        oParam.ParameterName)
                End If

                ' A string value such as "A%" turns this condition into a prefix match; a string
                ' with no wildcard behaves as an equality test.
                If TypeOf oParam.Value Is String Then
                    alWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & oParam.ParameterName)
                Else
                    alWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & oParam.ParameterName)
                End If
            Next
            If alWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtDt As New clsDtProductSelection
                        daAdapter.Fill(dtDt)
                        ' Yields Nothing when the pattern matches no row.
                        If dtDt.Rows.Count > 0 Then drDr = CType(dtDt.Rows(0), clsDrProductSelection)
                    End Using
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException( _
                "clsDbProductSelection.GetDataRow: Error retrieving data from table ""ProductSelection"": " & _
                    exError.Message, exError)

        End Try

        Return drDr

    End Function

    ''' <summary>
    ''' Looks up the row by both index and code on the caller's connection, and returns Nothing when
    ''' no row has that pair.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal intfldProductSelectionIndex As Integer, ByVal strfldProductSelectionCode As String) As clsDrProductSelection

        Dim drDr As clsDrProductSelection = Nothing

        Try

            Dim strSql As String

            strSql = "SELECT " & _
                         "[fldProductSelectionIndex], " & _
                         "[fldProductSelectionCode], " & _
                         "[fldProductSelectionDescription] " & _
                     "FROM [ProductSelection] " & _
                     "WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Both values are bound as parameters, so the SQL text stays the same for every
                ' lookup.
                scCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
                scCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtDt As New clsDtProductSelection
                        daAdapter.Fill(dtDt)
                        ' If several rows share that index and code, only the first one read is
                        ' returned.
                        If dtDt.Rows.Count > 0 Then drDr = CType(dtDt.Rows(0), clsDrProductSelection)
                    End Using
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException( _
                "clsDbProductSelection.GetDataRow: Error retrieving data from table ""ProductSelection"": " & _
                    exError.Message, exError)

        End Try

        Return drDr

    End Function

#End Region

#Region "GetDataTable Methods"

    ''' <summary>
    ''' Returns a new typed table with every ProductSelection row, read over the caller's
    ''' connection. When there are no rows the result is an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtProductSelection

        ' No value is returned after the Try: each path either returns the filled table from
        ' inside it or throws.
        Try

            Dim strSql As String

            strSql = "SELECT " & _
                         "[fldProductSelectionIndex], " & _
                         "[fldProductSelectionCode], " & _
                         "[fldProductSelectionDescription] " & _
                     "FROM [ProductSelection]"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The table is not in a Using block because it is handed to the caller, who
                    ' owns it from here on.
                    Dim dtDt As New clsDtProductSelection
                    daAdapter.Fill(dtDt)
                    ' Returning inside the Using blocks still disposes the adapter and the command
                    ' before control leaves the method.
                    Return dtDt
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException( _
                "clsDbProductSelection.GetDataTable: Error retrieving data from table ""ProductSelection"": " & _
                    exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' Returns the unfiltered table in the order given by OrderByTerm(strOrderBy), read on the
    ''' caller's connection.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtProductSelection

        Try

            Dim strSql As String

            ' Without a WHERE clause, ORDER BY follows the table name directly.
            strSql = "SELECT " & _
                         "[fldProductSelectionIndex], " & _
                         "[fldProductSelectionCode], " & _
                         "[fldProductSelectionDescription] " & _
                     "FROM [ProductSelection] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDt As New clsDtProductSelection
                    daAdapter.Fill(dtDt)
                    ' The rows keep the order in which the server sent them, so the table's row
                    ' order matches the ORDER BY.
                    Return dtDt
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException( _
                "clsDbProductSelection.GetDataTable: Error retrieving data from table ""ProductSelection"": " & _
                    exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' Returns a table of the rows matching all parameters with '=' comparisons. With no parameters
    ''' it reads the whole table, the same as the single-argument overload.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtProductSelection

        Try

            Dim strSql As String
            Dim oParam As SqlParameter
            Dim alWhere As New List(Of String)

            strSql = "SELECT " & _
                         "[fldProductSelectionIndex], " & _
                         "[fldProductSelectionCode], " & _
                         "[fldProductSelectionDescription] " & _
                     "FROM [ProductSelection]"

            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        oParam.ParameterName)
                End If

                ' The column name comes from the parameter name, so a name that is not a column of
                ' ProductSelection makes the query fail on the server, and that failure is wrapped
                ' below.
                alWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & oParam.ParameterName)
            Next
            If alWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Adds the caller's parameters after the text is complete; the names written into
                ' the WHERE clause must match them exactly.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The caller owns the returned table, which is empty when nothing matches.
                    Dim dtDt As New clsDtProductSelection
                    daAdapter.Fill(dtDt)
                    Return dtDt
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException( _
                "clsDbProductSelection.GetDataTable: Error retrieving data from table ""ProductSelection"": " & _
                    exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' Combines the parameter filter of GetDataTable with ordering. strOrderBy comes first because
    ''' a ParamArray must be the last parameter.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtProductSelection

        Try

            Dim strSql As String
            Dim oParam As SqlParameter
            Dim alWhere As New List(Of String)

            strSql = "SELECT " & _
                         "[fldProductSelectionIndex], " & _
                         "[fldProductSelectionCode], " & _
                         "[fldProductSelectionDescription] " & _
                     "FROM [ProductSelection]"

            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        oParam.ParameterName)
                End If

                ' Every value, string or not, is matched with '=' here.
                alWhere.Add("[" & oParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & oParam.ParameterName)
            Next
            If alWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            ' Appended after the optional WHERE, so an empty parameter list gives "FROM
            ' [ProductSelection] ORDER BY " followed by the OrderByTerm result.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Binds the caller's parameter objects, which stay attached to this command's
                ' collection.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDt As New clsDtProductSelection
                    daAdapter.Fill(dtDt)
                    ' The sorted table is returned to the caller and is not disposed here.
                    Return dtDt
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            Throw

        Catch exError As Exception

            Throw New ApplicationException( _
                "clsDbProductSelection.GetDataTable: Error retrieving data from table ""ProductSelection"": " & _
                    exError.Message, exError)

        End Try

    End Function

#End Region

#End Region

End Class
