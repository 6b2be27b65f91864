' Reads rows of the [State] table (StateID, StateName) through SqlClient and returns them as a
' typed DataSet, a DataTable or a single DataRow. Methods that take no connection open their own
' from Connection.RalbetoConnectionString and end it before returning. Methods that take an
' SqlConnection leave its ownership with the caller. Filters come either as one StateID or as
' SqlParameter arrays whose names double as column names, joined with AND into a WHERE clause; the
' Like variants switch string values to LIKE, and the Sort variants add an ORDER BY built by
' OrderByTerm. Every failure except a thread abort is rethrown as an ApplicationException that
' wraps the original.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsRalbetoDbState

#Region " Get methods "

    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsState
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [StateID], [StateName] FROM [State]"
            For Each spParam In aspParams
                ' The '@' check runs before any SQL is sent. The exception it throws is caught
                ' below and wrapped again, so callers see it as the inner exception of the outer
                ' ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a value whose runtime type is String gets LIKE, so wildcards such as % and
                ' _ in it take effect. Any other value, including Nothing or DBNull, falls to an
                ' exact = comparison.
                If TypeOf spParam.Value Is String Then
                    ' The column name is the parameter name with '@' trimmed from both ends, so
                    ' '@StateName' targets [StateName]. The parameter name itself stays in the SQL
                    ' as the placeholder.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                ' Join puts AND between the terms, so a row must satisfy every parameter to be
                ' returned.
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' This method owns the connection. Using disposes it even when Open or Fill throws,
            ' and the explicit Close below ends it on the normal path.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' Fifteen seconds, the same command limit every query in this class uses.
                    scCommand.CommandTimeout = 15
                    ' The caller's parameter objects are attached directly. Their names must match
                    ' the placeholders written into the WHERE clause above, or execution fails
                    ' with an undeclared-variable error.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Assigning to the function name sets the return value. The rows go into a
                        ' table named State inside the new DataSet.
                        GetDataSetLike = New clsRalbetoDsState
                        sdaAdapter.Fill(GetDataSetLike, "State")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Any other failure, including the missing-'@' check above, becomes an
            ' ApplicationException that carries the original message and keeps the original
            ' exception as InnerException.
            Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & exError.Message, exError)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Uses the same filter building as GetDataSetLike and then adds an ORDER BY term. The sort
    ''' term is appended only after the WHERE terms because ORDER BY must come last in the
    ''' statement.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsState
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [StateID], [StateName] FROM [State]"
            For Each spParam In aspParams
                ' The parameter name is validated before OrderByTerm is reached, so a bad name
                ' fails first even when the sort term is also invalid.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' strOrderBy is appended verbatim, so it must be a complete sort expression such as
            ' "[StateName] DESC".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetLikeSort = New clsRalbetoDsState
                        sdaAdapter.Fill(GetDataSetLikeSort, "State")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & exError.Message, exError)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Looks up one StateID and returns it in a new DataSet. An unknown ID yields a State table
    ''' with no rows rather than an error.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intStateID As Integer) As clsRalbetoDsState
        Try
            Dim strSql As String

            strSql = "SELECT [StateID], [StateName] FROM [State] WHERE [StateID] = @StateID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer argument, so @StateID is
                    ' sent as int.
                    scCommand.Parameters.AddWithValue("@StateID", intStateID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New clsRalbetoDsState
                        sdaAdapter.Fill(GetDataSet, "State")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & exError.Message, exError)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' The ORDER BY follows the fixed WHERE clause directly. strOrderBy goes through OrderByTerm
    ''' before concatenation, and an invalid result surfaces as the wrapped ApplicationException
    ''' from the catch below.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intStateID As Integer) As clsRalbetoDsState
        Try
            Dim strSql As String

            strSql = "SELECT [StateID], [StateName] FROM [State] WHERE [StateID] = @StateID ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@StateID", intStateID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New clsRalbetoDsState
                        sdaAdapter.Fill(GetDataSetSort, "State")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & exError.Message, exError)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet(Integer) and returns the result the same way, in a DataSet
    ''' table named State. No single-row check is made on the result.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intStateID As Integer) As clsRalbetoDsState
        Try
            Dim strSql As String

            strSql = "SELECT [StateID], [StateName] FROM [State] WHERE [StateID] = @StateID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@StateID", intStateID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsRalbetoDsState
                        sdaAdapter.Fill(GetRecord, "State")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetRecord: Error retrieving data from table ""State"": " & exError.Message, exError)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Unlike the Like variants, every term here uses =. A string value such as 'N%' is therefore
    ''' matched literally, and its % is not a wildcard.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsState
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [StateID], [StateName] FROM [State]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Exact-match term. Trimming '@' turns '@StateID' into [StateID].
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' With an empty parameter array nothing is added here, and the statement has
                    ' no WHERE clause to need them.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsRalbetoDsState
                        sdaAdapter.Fill(GetRecord, "State")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetRecord: Error retrieving data from table ""State"": " & exError.Message, exError)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Uses the same query building as GetDataSetLike: string values are matched with LIKE and all
    ''' others with =. The result goes into a DataSet table named State.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsState
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [StateID], [StateName] FROM [State]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecordLike = New clsRalbetoDsState
                        sdaAdapter.Fill(GetRecordLike, "State")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetRecord: Error retrieving data from table ""State"": " & exError.Message, exError)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole table on the caller's connection and returns only the first row, or Nothing
    ''' if the table is empty. With no ORDER BY, SQL Server does not guarantee which row comes
    ''' first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrState
        ' Nothing is set up front so that any path that finds no rows returns Nothing.
        GetDataRow = Nothing
        Try
            Dim strSql As String

            strSql = "SELECT [StateID], [StateName] FROM [State]"

            ' The connection is neither opened nor disposed here. SqlDataAdapter.Fill opens a
            ' closed connection for the fill and closes it again, and it leaves an already open
            ' connection open.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsRalbetoDtState
                        ' Fill without a table name loads the rows into the typed table passed in.
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' Rows(0) is cast to the typed row class. Only the first row is
                            ' returned even when several rows exist.
                            GetDataRow = CType(dtData.Rows(0), clsRalbetoDrState)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataRow: Error retrieving data from table ""State"": " & exError.Message, exError)
        Finally
        End Try
    End Function

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrState
        GetDataRow = Nothing
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [StateID], [StateName] FROM [State]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The parameters must be attached before Fill executes the command, since the
                ' WHERE clause refers to them by name.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsRalbetoDtState
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            GetDataRow = CType(dtData.Rows(0), clsRalbetoDrState)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataRow: Error retrieving data from table ""State"": " & exError.Message, exError)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Works like GetDataRow with parameters, except that string values use LIKE. A pattern that
    ''' matches several states still returns just one row, and without ORDER BY that row is not in a
    ''' guaranteed order.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrState
        GetDataRowLike = Nothing
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [StateID], [StateName] FROM [State]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same type test as the other Like methods: a numeric value keeps its exact =
                ' comparison even here.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsRalbetoDtState
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            GetDataRowLike = CType(dtData.Rows(0), clsRalbetoDrState)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataRow: Error retrieving data from table ""State"": " & exError.Message, exError)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Looks up one StateID on the caller's connection and returns Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intStateID As Integer) As clsRalbetoDrState
        GetDataRow = Nothing
        Try
            Dim strSql As String

            strSql = "SELECT [StateID], [StateName] FROM [State] WHERE [StateID] = @StateID"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@StateID", intStateID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsRalbetoDtState
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            GetDataRow = CType(dtData.Rows(0), clsRalbetoDrState)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataRow: Error retrieving data from table ""State"": " & exError.Message, exError)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of the table in a new typed DataTable on the caller's connection. An empty
    ''' table yields a DataTable with no rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtState
        Try
            Dim strSql As String

            strSql = "SELECT [StateID], [StateName] FROM [State]"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsRalbetoDtState
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: Error retrieving data from table ""State"": " & exError.Message, exError)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' strOrderBy is appended verbatim after ORDER BY. An empty value leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtState
        Try
            Dim strSql As String

            ' The sort term from OrderByTerm is the only variable part of this statement; there is
            ' no WHERE clause.
            strSql = "SELECT [StateID], [StateName] FROM [State]" & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsRalbetoDtState
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: Error retrieving data from table ""State"": " & exError.Message, exError)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Exact-match counterpart of GetDataTableLike. With an empty parameter array it returns the
    ''' whole table, as GetDataTable(SqlConnection) does.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtState
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [StateID], [StateName] FROM [State]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The caller's open or closed connection is used as given; Fill handles opening it
                ' only for the fill when it is closed.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsRalbetoDtState
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: Error retrieving data from table ""State"": " & exError.Message, exError)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Combines the exact-match filter with sorting. Every term uses =, so string values are
    ''' matched literally.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtState
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [StateID], [StateName] FROM [State]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' This is appended after the optional WHERE so the clause order stays valid whether or
            ' not any filter was given.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsRalbetoDtState
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: Error retrieving data from table ""State"": " & exError.Message, exError)
        Finally
        End Try
    End Function

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtState
        Try
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [StateID], [StateName] FROM [State]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TypeOf on the parameter's Value decides the operator, so a string sent for a
                ' numeric column still produces LIKE and relies on SQL Server converting it.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsRalbetoDtState
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbState.GetDataTable: Error retrieving data from table ""State"": " & exError.Message, exError)
        Finally
        End Try
    End Function

#End Region

End Class
