' Builds and runs read-only SELECT queries against the ProductSelection table and returns the rows
' as the typed table clsDtProductSelection, the typed data set clsDsProductSelection, or a single
' clsDrProductSelection row. The parameter-array overloads turn each SqlParameter name into a
' column filter and join the filters with AND. The Like variants use LIKE for string values and
' equality for the rest; the other parameter-array overloads use equality throughout. The fixed
' overloads filter on fldProductSelectionIndex and fldProductSelectionCode together. Each Sort
' variant passes its ORDER BY text through CheckProductSelectionOrderBy before appending it to the
' SQL. Each method fills through a SqlDataAdapter on the caller's connection and wraps any failure
' except a thread abort in an ApplicationException that keeps the original as its inner exception.
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductSelection


#Region "Get Records"


#Region "Typed Table"

    ''' <summary>
    ''' Returns a typed table of the rows that match every supplied parameter. With no parameters no
    ''' WHERE clause is added, so the whole table comes back. Each parameter name, minus its '@',
    ''' must name a ProductSelection column; otherwise SQL Server rejects the query when Fill runs
    ''' it, and the catch below wraps that error.
    ''' </summary>
    Friend Shared Function GetDataTableLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDtProductSelection
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstrWHERE As New List(Of String)

            strSQL = "SELECT [fldProductSelectionIndex], " _
                 & "[fldProductSelectionCode], " _
                 & "[fldProductSelectionDescription] FROM [ProductSelection]"

            ' Example: a parameter named '@fldProductSelectionCode' with the value 'AB%' becomes
            ' '[fldProductSelectionCode] LIKE @fldProductSelectionCode' and matches codes that
            ' start with AB. A string value without % or _ behaves as an exact match. Trim strips
            ' '@' from both ends of the name to form the bracketed column name.
            For Each spParam In aspParams
                ' Names are checked before any SQL runs, so one name without '@' stops the whole
                ' call even when the other names are valid. The ApplicationException thrown here
                ' is caught by the generic handler below and reaches the caller wrapped a second
                ' time.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                ElseIf TypeOf (spParam.Value) Is String Then
                    ' Use LIKE for strings for wildcard searches
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, DBNull.Value included, get an equality test. Under SQL
                    ' Server's default ANSI_NULLS setting '= NULL' is never true, so a DBNull
                    ' filter returns no rows.
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWHERE.Count > 0 Then
                ' Join puts AND between the clauses, so a row must satisfy all of them. For
                ' example, a string code and an integer index give 'WHERE
                ' [fldProductSelectionCode] LIKE @fldProductSelectionCode AND
                ' [fldProductSelectionIndex] = @fldProductSelectionIndex'.
                strSQL = strSQL & " WHERE " & Join(lstrWHERE.ToArray(), " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                ' Thirty seconds. A query that runs longer makes Fill raise a SqlException, which
                ' the generic catch wraps like any other failure.
                scmCommand.CommandTimeout = 30
                ' AddRange attaches the caller's SqlParameter objects to this command's
                ' collection. SqlClient rejects a parameter that already belongs to another
                ' command's collection, so each call needs parameter objects that are not already
                ' held by a command.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataTableLike = New clsDtProductSelection
                    ' The new typed table is assigned to the function name first, so Fill writes
                    ' straight into the return value. Fill opens a closed connection and closes it
                    ' again afterwards, but it leaves an already open connection open.
                    sdaDataAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            ' Caught ahead of the generic handler so that a thread abort propagates as itself
            ' instead of being wrapped in an ApplicationException.
            Throw

        Catch exError As Exception
            ' The original exception, such as a SqlException or a parameter-name error, is kept as
            ' the inner exception; only its message text is copied into the new message.
            Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table ""ProductSelection"": " _
                & exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Builds the same filter as GetDataTableLike and then appends an ORDER BY taken from
    ''' strOrderBy. That text may name only the three ProductSelection columns, each with an
    ''' optional ASC or DESC.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDtProductSelection
        Try
            ' Runs inside the Try, so a rejected sort string reaches the caller as an
            ' ApplicationException wrapping the 'Invalid sort order' exception, and no SQL is sent
            ' to the server.
            CheckProductSelectionOrderBy(strOrderBy)

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstrWHERE As New List(Of String)

            strSQL = "SELECT [fldProductSelectionIndex], " _
                 & "[fldProductSelectionCode], " _
                 & "[fldProductSelectionDescription] FROM [ProductSelection]"

            ' An empty parameter array skips this loop entirely and leads to an unfiltered, but
            ' still sorted, result.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                ElseIf TypeOf (spParam.Value) Is String Then
                    ' Use LIKE for strings for wildcard searches
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWHERE.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWHERE.ToArray(), " AND ")
            End If

            ' The ORDER BY clause comes after the WHERE clause, as SQL requires. strOrderBy is
            ' placed in the text as-is rather than as a parameter, which is why it was checked
            ' against the column list at the top.
            strSQL = strSQL & " ORDER BY " & strOrderBy
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Assigned before Fill for the same reason as in GetDataTableLike: Fill loads
                    ' rows directly into the returned table.
                    GetDataTableLikeSort = New clsDtProductSelection
                    sdaDataAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table ""ProductSelection"": " _
                & exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Looks rows up by both key columns at once. A row must equal both the index and the code, so
    ''' the typed table holds zero rows or only the rows that carry exactly that pair.
    ''' </summary>
    Friend Shared Function GetDataTable(scConnection As SqlConnection, intfldProductSelectionIndex As Integer, strfldProductSelectionCode As String) As clsDtProductSelection
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldProductSelectionIndex], " _
                    & "[fldProductSelectionCode], " _
                    & "[fldProductSelectionDescription] " _
                & "FROM [ProductSelection] " _
                & "WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex" _
                 & " AND [fldProductSelectionCode] = @fldProductSelectionCode"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value: Integer maps to int and
                ' String maps to nvarchar. A code of Nothing leaves the parameter without a value,
                ' and SQL Server reports it as not supplied, which surfaces here as a wrapped
                ' exception.
                scmCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
                scmCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)

                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataTable = New clsDtProductSelection
                    ' Zero matching rows is not an error; the caller receives an empty typed
                    ' table.
                    sdaDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table ""ProductSelection"": " _
                & exError.Message, exError)

        End Try
    End Function


    ''' <summary>
    ''' Same key lookup as GetDataTable, with the result ordered by the validated strOrderBy.
    ''' Because both filter columns are pinned to single values, the ordering only matters when more
    ''' than one row shares the pair.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, intfldProductSelectionIndex As Integer, strfldProductSelectionCode As String) As clsDtProductSelection
        Try
            CheckProductSelectionOrderBy(strOrderBy)

            Dim strSQL As String

            ' The sort text is concatenated only after validation at the top, while the two key
            ' values travel as parameters.
            strSQL = "SELECT [fldProductSelectionIndex], " _
                    & "[fldProductSelectionCode], " _
                    & "[fldProductSelectionDescription] " _
                & "FROM [ProductSelection] " _
                & "WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex" _
                & " AND [fldProductSelectionCode] = @fldProductSelectionCode" _
                & " ORDER BY " & strOrderBy

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
                scmCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)

                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataTableSort = New clsDtProductSelection
                    sdaDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table ""ProductSelection"": " _
                & exError.Message, exError)

        End Try
    End Function

#End Region


#Region "Data Set"

    ''' <summary>
    ''' Loads every row of ProductSelection into a new typed data set. No filter is applied, so the
    ''' size of the result grows with the table.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(scConnection As SqlConnection) As clsDsProductSelection
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldProductSelectionIndex], " _
                    & "[fldProductSelectionCode], " _
                    & "[fldProductSelectionDescription] " _
                & "FROM [ProductSelection]"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSet = New clsDsProductSelection
                    ' The second argument tells Fill to map the result into the DataTable named
                    ' 'ProductSelection' inside the data set; Fill creates a table with that name
                    ' if the set has none.
                    sdaDataAdapter.Fill(GetDataSet, "ProductSelection")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataSet: Error retrieving data from table ""ProductSelection"": " _
                & exError.Message, exError)

        End Try
    End Function


    ''' <summary>
    ''' Returns the whole table in the requested order. For example, 'fldProductSelectionCode DESC,
    ''' fldProductSelectionIndex' sorts codes from high to low and breaks ties by ascending index.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection) As clsDsProductSelection
        Try
            CheckProductSelectionOrderBy(strOrderBy)

            Dim strSQL As String

            strSQL = "SELECT [fldProductSelectionIndex], " _
                    & "[fldProductSelectionCode], " _
                    & "[fldProductSelectionDescription] " _
                & "FROM [ProductSelection]" _
                & " ORDER BY " & strOrderBy

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSetSort = New clsDsProductSelection
                    sdaDataAdapter.Fill(GetDataSetSort, "ProductSelection")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataSet: Error retrieving data from table ""ProductSelection"": " _
                & exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Unlike the Like variants, every parameter here becomes an equality test. A string value such
    ''' as 'AB%' therefore matches only a code that literally reads 'AB%', with no wildcard meaning.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsProductSelection
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstrWHERE As New List(Of String)

            strSQL = "SELECT [fldProductSelectionIndex], " _
                 & "[fldProductSelectionCode], " _
                 & "[fldProductSelectionDescription] FROM [ProductSelection]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                Else
                    ' The column is the parameter name with '@' trimmed; for example,
                    ' '@fldProductSelectionIndex' filters [fldProductSelectionIndex].
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWHERE.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWHERE.ToArray(), " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                ' Parameters are added only after the WHERE text has been built from their names,
                ' so the placeholders in the SQL and the collection always match one to one.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSet = New clsDsProductSelection
                    sdaDataAdapter.Fill(GetDataSet, "ProductSelection")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataSet: Error retrieving data from table ""ProductSelection"": " _
                & exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Applies the same equality-only filter as the parameter-array GetDataSet and then the
    ''' validated ORDER BY. With no parameters it returns all rows, sorted.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsProductSelection
        Try
            CheckProductSelectionOrderBy(strOrderBy)

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstrWHERE As New List(Of String)

            strSQL = "SELECT [fldProductSelectionIndex], " _
                 & "[fldProductSelectionCode], " _
                 & "[fldProductSelectionDescription] FROM [ProductSelection]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                Else
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWHERE.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWHERE.ToArray(), " AND ")
            End If

            ' Appended even when no WHERE clause was added, giving 'SELECT ... FROM
            ' [ProductSelection] ORDER BY ...'.
            strSQL = strSQL & " ORDER BY " & strOrderBy
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSetSort = New clsDsProductSelection
                    sdaDataAdapter.Fill(GetDataSetSort, "ProductSelection")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataSet: Error retrieving data from table ""ProductSelection"": " _
                & exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Data-set counterpart of GetDataTableLike. String parameters use LIKE and all others use
    ''' equality, and the matching rows land in the set's 'ProductSelection' table.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsProductSelection
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstrWHERE As New List(Of String)

            strSQL = "SELECT [fldProductSelectionIndex], " _
                 & "[fldProductSelectionCode], " _
                 & "[fldProductSelectionDescription] FROM [ProductSelection]"

            For Each spParam In aspParams
                ' Validation and clause building happen in the same pass, so an invalid name found
                ' after valid ones still throws before any SQL is executed.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                ElseIf TypeOf (spParam.Value) Is String Then
                    ' Use LIKE for strings for wildcard searches
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWHERE.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWHERE.ToArray(), " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSetLike = New clsDsProductSelection
                    sdaDataAdapter.Fill(GetDataSetLike, "ProductSelection")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataSet: Error retrieving data from table ""ProductSelection"": " _
                & exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Combines LIKE filtering for strings with a validated sort. With no parameters it returns
    ''' every row in the requested order.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsProductSelection
        Try
            ' Checked before the filter loop, so a bad sort string is reported even when the
            ' parameters are also malformed.
            CheckProductSelectionOrderBy(strOrderBy)

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstrWHERE As New List(Of String)

            strSQL = "SELECT [fldProductSelectionIndex], " _
                 & "[fldProductSelectionCode], " _
                 & "[fldProductSelectionDescription] FROM [ProductSelection]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                ElseIf TypeOf (spParam.Value) Is String Then
                    ' Use LIKE for strings for wildcard searches
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWHERE.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWHERE.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & strOrderBy
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSetLikeSort = New clsDsProductSelection
                    sdaDataAdapter.Fill(GetDataSetLikeSort, "ProductSelection")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataSet: Error retrieving data from table ""ProductSelection"": " _
                & exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Fills a new data set with the rows whose index and code both equal the arguments. An empty
    ''' 'ProductSelection' table in the result means no row carries that pair.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(scConnection As SqlConnection, intfldProductSelectionIndex As Integer, strfldProductSelectionCode As String) As clsDsProductSelection
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldProductSelectionIndex], " _
                    & "[fldProductSelectionCode], " _
                    & "[fldProductSelectionDescription] " _
                & "FROM [ProductSelection] " _
                & "WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex" _
                 & " AND [fldProductSelectionCode] = @fldProductSelectionCode"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
                scmCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)

                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSet = New clsDsProductSelection
                    sdaDataAdapter.Fill(GetDataSet, "ProductSelection")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataSet: Error retrieving data from table ""ProductSelection"": " _
                & exError.Message, exError)

        End Try
    End Function


    ''' <summary>
    ''' Data-set version of GetDataTableSort: the same two-column key filter and the same validated
    ''' ordering, with the result placed in the set's 'ProductSelection' table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, intfldProductSelectionIndex As Integer, strfldProductSelectionCode As String) As clsDsProductSelection
        Try
            CheckProductSelectionOrderBy(strOrderBy)

            Dim strSQL As String

            strSQL = "SELECT [fldProductSelectionIndex], " _
                    & "[fldProductSelectionCode], " _
                    & "[fldProductSelectionDescription] " _
                & "FROM [ProductSelection] " _
                & "WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex" _
                & " AND [fldProductSelectionCode] = @fldProductSelectionCode" _
                & " ORDER BY " & strOrderBy

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
                scmCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)

                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetDataSetSort = New clsDsProductSelection
                    sdaDataAdapter.Fill(GetDataSetSort, "ProductSelection")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataSet: Error retrieving data from table ""ProductSelection"": " _
                & exError.Message, exError)

        End Try
    End Function

#End Region

#Region "Update Data Set"
    ''' <summary>
    ''' Runs the same key query as the key overload of GetDataSet and returns a new typed data set
    ''' holding the rows that match the index and code pair.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(scConnection As SqlConnection, intfldProductSelectionIndex As Integer, strfldProductSelectionCode As String) As clsDsProductSelection
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldProductSelectionIndex], " _
                    & "[fldProductSelectionCode], " _
                    & "[fldProductSelectionDescription] " _
                & "FROM [ProductSelection] " _
                & "WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
                scmCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)

                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetRecord = New clsDsProductSelection
                    ' The table name must be 'ProductSelection' so that the rows land in the typed
                    ' table the data set defines rather than in a separately named one.
                    sdaDataAdapter.Fill(GetRecord, "ProductSelection")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductSelection.GetRecord: Error retrieving data from table ""ProductSelection"": " _
                & exError.Message, exError)

        End Try
    End Function

    Friend Shared Overloads Function GetRecord(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsProductSelection
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstrWHERE As New List(Of String)

            strSQL = "SELECT [fldProductSelectionIndex], " _
                 & "[fldProductSelectionCode], " _
                 & "[fldProductSelectionDescription] FROM [ProductSelection]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                ' Reached only for names that passed the check above, because the throw leaves the
                ' loop before anything is added.
                lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstrWHERE.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWHERE.ToArray(), " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetRecord = New clsDsProductSelection
                    sdaDataAdapter.Fill(GetRecord, "ProductSelection")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductSelection.GetRecord: Error retrieving data from table ""ProductSelection"": " _
                & exError.Message, exError)

        End Try
    End Function

    ''' <summary>
    ''' Record-returning counterpart of GetDataSetLike. String parameters match by pattern and other
    ''' types by equality, and the rows are returned inside a new typed data set.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsProductSelection
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstrWHERE As New List(Of String)

            strSQL = "SELECT [fldProductSelectionIndex], " _
                 & "[fldProductSelectionCode], " _
                 & "[fldProductSelectionDescription] FROM [ProductSelection]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                ElseIf TypeOf (spParam.Value) Is String Then
                    ' Use LIKE for strings for wildcard searches
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Integer, DBNull and other non-string values stay exact, so
                    ' '@fldProductSelectionIndex' with 5 keeps only rows whose index is 5.
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWHERE.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstrWHERE.ToArray(), " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    GetRecordLike = New clsDsProductSelection
                    sdaDataAdapter.Fill(GetRecordLike, "ProductSelection")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductSelection.GetRecord: Error retrieving data from table ""ProductSelection"": " _
                & exError.Message, exError)

        End Try
    End Function

#End Region

#Region "Get Data Row"
    ' Function returns first row from a datatable returned by a SELECT statement
    Friend Shared Function GetDataRow(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDrProductSelection
        ' Stays Nothing unless a row is found, so an empty ProductSelection table yields Nothing
        ' instead of an exception, and callers must test the result before using it.
        Dim drProductSelection As clsDrProductSelection = Nothing

        Try
            Dim strSQL As String

            strSQL = "SELECT [fldProductSelectionIndex], " _
                    & "[fldProductSelectionCode], " _
                    & "[fldProductSelectionDescription] " _
                & "FROM [ProductSelection]"

            ' The transaction is attached because SqlClient refuses to run a command on a
            ' connection that has a pending local transaction unless the command carries that
            ' transaction. Passing Nothing is accepted when no transaction is open.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scmCommand)
                    Using dtProductSelection As New clsDtProductSelection()
                        sdaDataAdapter.Fill(dtProductSelection)
                        ' The query has no ORDER BY, so the 'first' row is whichever row the
                        ' server returns first, not a defined one. Every other fetched row is
                        ' discarded.
                        If dtProductSelection.Rows.Count > 0 Then
                            ' The cast relies on the typed table creating its rows as
                            ' clsDrProductSelection; any other row type would make CType throw,
                            ' and that error would then be wrapped below.
                            drProductSelection = CType(dtProductSelection.Rows(0), clsDrProductSelection)
                        End If
                    End Using
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataRow: Error retrieving data from table ""ProductSelection"": " _
                & exError.Message, exError)

        End Try

        Return drProductSelection
    End Function

#End Region

#End Region

    ' Only column names of the table, optionally in brackets and with ASC or DESC, separated by commas
    Private Shared Sub CheckProductSelectionOrderBy(strOrderBy As String)
        ' Describes one sort entry: optional spaces, one of the three column names with optional
        ' square brackets, an optional ASC or DESC after at least one space, then optional spaces.
        Const strColumn As String = "\s*\[?(fldProductSelectionIndex|fldProductSelectionCode|fldProductSelectionDescription)\]?(\s+(ASC|DESC))?\s*"

        ' The pattern is anchored at both ends and repeated after each comma, so the whole string
        ' must be a list of such entries. With case ignored, 'fldProductSelectionCode desc,
        ' [fldProductSelectionIndex]' passes, while an empty string, a trailing comma, or any
        ' other column name fails. Nothing is rejected before Regex.IsMatch is reached.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^" & strColumn & "(," & strColumn & ")*$", RegexOptions.IgnoreCase) Then
            ' For Nothing the concatenation adds no text, so the message ends right after the
            ' colon.
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
    End Sub


End Class
