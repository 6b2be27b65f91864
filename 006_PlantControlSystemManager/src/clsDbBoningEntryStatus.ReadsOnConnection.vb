Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBoningEntryStatus

#Region " Public Methods - Select "

    ' Returns a filled, read-only data record, or nothing at all.
    ' Uses a custom Where clause and custom parameters.
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) _
              As clsDrBoningEntryStatus
        ' Stays Nothing when no row matches, so callers test for Nothing rather than catch an
        ' exception.
        Dim drData As clsDrBoningEntryStatus = Nothing

        ' The name check below throws inside this Try, so a bad name reaches the caller wrapped in
        ' a second ApplicationException that carries the first message. ThreadAbortException is
        ' caught first so it leaves unwrapped; the general Catch must stay after it.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alWhere As New List(Of String)

            ' Build a Select statement and custom Where clause.
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The parameter name doubles as the column name. For example,
                ' "@fldBoningEntryStatusActive" becomes "[fldBoningEntryStatusActive] =
                ' @fldBoningEntryStatusActive". Trim strips every '@' from both ends, so the rest
                ' of the name must spell a column of BoningEntryStatus, or the server rejects the
                ' query with an invalid column error.
                alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE, so every row is read and the first one is
            ' returned. Several parameters are joined with AND, so a row must satisfy all of them.
            If alWhere.Count > 0 Then strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")

            ' Extract the data.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' A query that runs longer than 30 seconds raises a SqlException, which is wrapped
                ' below.
                scCommand.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects to this command. ADO.NET
                ' refuses to add a parameter that already belongs to another collection, so each
                ' call needs fresh parameter objects.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The returned row keeps its link to this table after the Using block ends,
                    ' because disposing a DataTable does not remove its rows.
                    Using dtData As New clsDtBoningEntryStatus
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards. A connection passed in already open stays open.
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' When several rows match, only the first is returned, and with no
                            ' ORDER BY the server decides which row comes first. The cast holds
                            ' only if clsDtBoningEntryStatus creates rows of type
                            ' clsDrBoningEntryStatus; an InvalidCastException would be wrapped
                            ' like any other error.
                            drData = CType(dtData.Rows(0), clsDrBoningEntryStatus)
                        End If
                    End Using
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            ' Ignore these errors.
            Throw
        Catch excError As Exception
            ' Handle the error and pass it back.
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataRow: Error retrieving data from table ""BoningEntryStatus"": " & excError.Message, excError)
        End Try

        ' Every failure path above ends in a throw, so this line is reached only after a
        ' successful Fill.
        Return drData
    End Function
    
    ' Returns a filled, read-only data record, or nothing at all.
    ' Uses multiple AND + LIKE custom Where clause and custom parameters.
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) _
        As clsDrBoningEntryStatus
        ' Stays Nothing when the pattern matches no row.
        Dim drData As clsDrBoningEntryStatus = Nothing
        
        ' This uses the same flow as GetDataRow, except that string parameters are matched with
        ' LIKE.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alWhere As New List(Of String)
        
            ' Build a Select statement and custom Where clause.
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"
        
            ' The same name rule applies here: "@" plus a column name of BoningEntryStatus.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values get LIKE, so any wildcards come from the caller. A value of
                ' "Bon%" matches descriptions that start with "Bon", while a value without % or _
                ' acts as an exact match. Int64, Boolean, DBNull and Nothing values take the
                ' equality branch. Under the default ANSI_NULLS setting, "= NULL" matches no row.
                If TypeOf spParam.Value Is String Then
                    alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters, all rows are read and the first row is returned.
            If alWhere.Count > 0 Then strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
        
            ' Extract the data.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Each call needs parameter objects that belong to no other command.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsDtBoningEntryStatus
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' A pattern often matches many rows, and only the first one the server
                            ' returns is kept.
                            drData = CType(dtData.Rows(0), clsDrBoningEntryStatus)
                        End If
                    End Using
                End Using
            End Using
        
        Catch excError As Threading.ThreadAbortException
            ' Ignore these errors.
            Throw
        Catch excError As Exception
            ' Handle the error and pass it back.
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataRow: Error retrieving data from table ""BoningEntryStatus"": " & excError.Message, excError)
        End Try
        
        ' Reached only after a successful Fill.
        Return drData
    End Function

    ' Returns a filled, read-only data record, or nothing at all.
    ' Uses a Primary Key Where clause, and separate parameters for each column.
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal lngfldBoningEntryStatusID As Int64) _
                              As clsDrBoningEntryStatus
        Dim drData As clsDrBoningEntryStatus = Nothing

        Try
            ' Build a Select statement with a PK-based Where clause.
            Dim strSQL As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]" + _
                                   " WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

            ' Extract the data.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.BigInt from the Int64 argument.
                scCommand.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsDtBoningEntryStatus
                        sdaAdapter.Fill(dtData)
                        ' When no row has this ID, drData stays Nothing.
                        If dtData.Rows.Count > 0 Then
                            drData = CType(dtData.Rows(0), clsDrBoningEntryStatus)
                        End If
                    End Using
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            ' Ignore these errors.
            Throw
        Catch excError As Exception
            ' Handle the error and pass it back.
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataRow: Error retrieving data from table ""BoningEntryStatus"": " & excError.Message, excError)
        End Try

        Return drData
    End Function

    ' Returns an unsorted, filled data table.
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) _
                            As clsDtBoningEntryStatus
        ' Assigned only inside the Try; every failure leaves by a throw before Return.
        Dim dtData As clsDtBoningEntryStatus

        Try
            ' Build the query.
            Dim strSQL As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            ' Extract the data.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' A new table is built on every call, so the caller owns it. An empty result
                    ' gives an empty table, not Nothing.
                    dtData = New clsDtBoningEntryStatus
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            ' Ignore these errors.
            Throw
        Catch excError As Exception
            ' Handle the error and pass it back.
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & excError.Message, excError)
        End Try

        Return dtData
    End Function

    ' Returns a sorted, filled data table.
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection) _
                                    As clsDtBoningEntryStatus
        Dim dtData As clsDtBoningEntryStatus

        ' strOrderBy goes into the SQL text as given. It must be a valid column list of this
        ' table; an empty string leaves the rows unsorted.
        Try
            ' Build the query.
            Dim strSQL As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]" + _
                           " ORDER BY " & OrderByTerm(strOrderBy)

            ' Extract the data.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Extract the data.
                    dtData = New clsDtBoningEntryStatus
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            ' Ignore these errors.
            Throw
        Catch excError As Exception
            ' Handle the error and pass it back.
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & excError.Message, excError)
        End Try

        Return dtData
    End Function

    ' Returns an unsorted, filled data table.
    ' Uses a custom Where clause and custom parameters.
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDtBoningEntryStatus
        Dim dtData As clsDtBoningEntryStatus

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alWhere As New List(Of String)

            ' Build a Select statement with a custom Where clause.
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality only, so string values here must match exactly; wildcards are not
                ' expanded.
                alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters, the whole table is returned. Several parameters must all match.
            If alWhere.Count > 0 Then strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")

            ' Extract the data.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Each call needs parameter objects that belong to no other command.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtBoningEntryStatus
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            ' Ignore these errors.
            Throw
        Catch excError As Exception
            ' Handle the error and pass it back.
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & excError.Message, excError)
        End Try

        Return dtData
    End Function

    ' Returns a sorted, filled data table.
    ' Uses a custom Where clause and custom parameters.
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDtBoningEntryStatus
        Dim dtData As clsDtBoningEntryStatus

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alWhere As New List(Of String)

            ' Build a Select statement with a custom Where clause.
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            ' A name without a leading '@' throws before any SQL is sent.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality only. Use GetDataTableLikeSort for wildcard matching.
                alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alWhere.Count > 0 Then strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")

            ' ORDER BY must follow the WHERE clause in T-SQL. strOrderBy is SQL text, not a
            ' parameter value. It must be a column list of this table, such as
            ' "[fldBoningEntryStatusDescription] ASC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Extract the data.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtBoningEntryStatus
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            ' Ignore these errors.
            Throw
        Catch excError As Exception
            ' Handle the error and pass it back.
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & excError.Message, excError)
        End Try

        Return dtData
    End Function

    ' Returns an unsorted, filled data table.
    ' Uses multiple AND + LIKE custom Where clause and custom parameters.
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) _
        As clsDtBoningEntryStatus
        Dim dtData As clsDtBoningEntryStatus

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alWhere As New List(Of String)

            ' Build a Select statement with a custom Where clause.
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            ' A name without a leading '@' throws before any SQL is sent.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values use LIKE with caller-supplied wildcards. Other values, including
                ' DBNull, use equality.
                If TypeOf spParam.Value Is String Then
                    alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters, every row is returned.
            If alWhere.Count > 0 Then strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")

            ' Extract the data.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtBoningEntryStatus
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            ' Ignore these errors.
            Throw
        Catch excError As Exception
            ' Handle the error and pass it back.
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & excError.Message, excError)
        End Try

        Return dtData
    End Function

    ' Returns a sorted, filled data table.
    ' Uses multiple AND + LIKE custom Where clause and custom parameters.
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlConnection, _
                                                ByVal ParamArray aspParams() As SqlParameter) _
        As clsDtBoningEntryStatus
        Dim dtData As clsDtBoningEntryStatus

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alWhere As New List(Of String)

            ' Build a Select statement with a custom Where clause.
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            ' A name without a leading '@' throws before any SQL is sent.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values use LIKE, so wildcards in the value are expanded. Other types use
                ' equality.
                If TypeOf spParam.Value Is String Then
                    alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' All conditions are joined with AND.
            If alWhere.Count > 0 Then strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")

            ' The sort is added only after the LIKE and equality conditions, as T-SQL requires.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Extract the data.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtBoningEntryStatus
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            ' Ignore these errors.
            Throw
        Catch excError As Exception
            ' Handle the error and pass it back.
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & excError.Message, excError)
        End Try
        
        Return dtData
    End Function

    ' Returns an unsorted, filled data table.
    ' Uses a Primary Key Where clause, and separate parameters for each column.
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal lngfldBoningEntryStatusID As Int64 _
                                        ) As clsDtBoningEntryStatus
        Dim dtData As clsDtBoningEntryStatus

        Try
            ' Build a Select statement with a PK-based Where clause.
            Dim strSQL As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]" + _
                                   " WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID"

            ' Extract the data.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The ID is sent as a BigInt parameter. When no row has this ID, the result is an
                ' empty table.
                scCommand.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtBoningEntryStatus
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            ' Ignore these errors.
            Throw
        Catch excError As Exception
            ' Handle the error and pass it back.
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & excError.Message, excError)
        End Try

        Return dtData
    End Function

    ' Returns a sorted, filled data table.
    ' Uses a Primary Key Where clause, and separate parameters for each column.
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal lngfldBoningEntryStatusID As Int64 _
                                            ) As clsDtBoningEntryStatus
        Dim dtData As clsDtBoningEntryStatus

        ' The key filter comes before strOrderBy, which must be a valid column list of this table.
        Try
            ' Build a Select statement with a PK-based Where clause.
            Dim strSQL As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]" + _
                                   " WHERE [fldBoningEntryStatusID] = @fldBoningEntryStatusID" + _
                                   " ORDER BY " & OrderByTerm(strOrderBy)

            ' Extract the data.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The ID is sent as a BigInt parameter. When nothing matches, an empty table is
                ' returned.
                scCommand.Parameters.AddWithValue("@fldBoningEntryStatusID", lngfldBoningEntryStatusID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtData = New clsDtBoningEntryStatus
                    sdaAdapter.Fill(dtData)
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            ' Ignore these errors.
            Throw
        Catch excError As Exception
            ' Handle the error and pass it back.
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataTable: Error retrieving data from table ""BoningEntryStatus"": " & excError.Message, excError)
        End Try

        Return dtData
    End Function

    ' Returns an unsorted, filled data set.
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) _
                            As clsDsBoningEntryStatus
        Dim dsData As clsDsBoningEntryStatus

        Try
            ' Build the query.
            Dim strSQL As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            ' Extract the data.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' A new data set is built on every call, so the caller owns it. With no rows,
                    ' its table is empty.
                    dsData = New clsDsBoningEntryStatus
                    ' Rows go into the table named BoningEntryStatus. If the typed data set has no
                    ' table by that name, Fill adds a new untyped table instead.
                    sdaAdapter.Fill(dsData, "BoningEntryStatus")
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            ' Ignore these errors.
            Throw
        Catch excError As Exception
            ' Handle the error and pass it back.
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & excError.Message, excError)
        End Try

        Return dsData
    End Function

    ' Returns a sorted, filled data set.
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection) _
                                  As clsDsBoningEntryStatus
        Dim dsData As clsDsBoningEntryStatus

        Try
            ' Build the query.
            Dim strSQL As String = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]" + _
                            " ORDER BY " & OrderByTerm(strOrderBy)

            ' Extract the data.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsData = New clsDsBoningEntryStatus
                    ' The table name must match the typed data set's table so the rows land in its
                    ' typed table.
                    sdaAdapter.Fill(dsData, "BoningEntryStatus")
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            ' Ignore these errors.
            Throw
        Catch excError As Exception
            ' Handle the error and pass it back.
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & excError.Message, excError)
        End Try

        Return dsData
    End Function

    ' Returns an unsorted, filled data set.
    ' Uses a custom Where clause and custom parameters.
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDsBoningEntryStatus
        Dim dsData As clsDsBoningEntryStatus

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alWhere As New List(Of String)

            ' Build a Select statement with a custom Where clause.
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The parameter name must be "@" plus a column name. Matching is exact, not LIKE.
                alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters, every row is read. Several parameters must all match.
            If alWhere.Count > 0 Then strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")

            ' Extract the data.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsData = New clsDsBoningEntryStatus
                    ' Rows go into the BoningEntryStatus table of the new data set.
                    sdaAdapter.Fill(dsData, "BoningEntryStatus")
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            ' Ignore these errors.
            Throw
        Catch excError As Exception
            ' Handle the error and pass it back.
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & excError.Message, excError)
        End Try

        Return dsData
    End Function

    ' Returns a sorted, filled data set.
    ' Uses a custom Where clause and custom parameters.
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDsBoningEntryStatus
        Dim dsData As clsDsBoningEntryStatus

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alWhere As New List(Of String)

            ' Build a Select statement with a custom Where clause.
            strSQL = "SELECT [fldBoningEntryStatusID], [fldBoningEntryStatusDescription], [fldBoningEntryStatusActive] FROM [BoningEntryStatus]"

            ' Each parameter adds an equality condition named after its column.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE clause is left out when no parameters are given.
            If alWhere.Count > 0 Then strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")

            ' ORDER BY must come after the optional WHERE clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Extract the data.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsData = New clsDsBoningEntryStatus
                    ' Rows go into the BoningEntryStatus table in the order given by strOrderBy.
                    sdaAdapter.Fill(dsData, "BoningEntryStatus")
                End Using
            End Using

        Catch excError As Threading.ThreadAbortException
            ' Ignore these errors.
            Throw
        Catch excError As Exception
            ' Handle the error and pass it back.
            Throw New ApplicationException("clsDbBoningEntryStatus.GetDataSet: Error retrieving data from table ""BoningEntryStatus"": " & excError.Message, excError)
        End Try
        
        Return dsData
    End Function

#End Region
    
End Class
