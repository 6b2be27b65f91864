' Builds and runs read-only SELECT queries on the ProductLocation table and returns its three
' columns as a typed dataset, a typed table or a single typed row. The filtering methods turn each
' SqlParameter the caller passes into one WHERE condition, using the parameter name without its
' "@" as the column, and join the conditions with AND. The Like variants compare string-valued
' parameters with LIKE, and the ID overloads filter on fldProductLocationID alone. Sort variants
' pass the caller's text through BuildProductLocationOrderBy, which rebuilds the ORDER BY from a
' fixed column list, and any WHERE clause always comes before it. The GetRecord pair runs without
' a transaction while every other query method binds its command to the supplied one, and each
' query method wraps failures in an ApplicationException but lets thread aborts pass unchanged.
Partial Friend NotInheritable Class clsDbProductLocation

#Region "Select Methods"

    '''<summary>GetRecord will return the specified product location data in a dataset</summary>
    '''<param name="scConnection">An open connection to the database</param>
    '''<param name="aspParams">One or more parameters to match in the where clause (optional)</param>
    '''<returns>ProductLocation data in a clsDsProductLocation dataset </returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProductLocation

        ' The Try covers both building the SQL and running it, so a rejected parameter name also
        ' comes out through the wrapping Catch below, with the original message embedded in the
        ' new one.
        Try
            Dim strSQL As String 'Holds the SQL query

            Dim alParams As New Generic.List(Of String)
            ' With no parameters this text runs unchanged and every row of ProductLocation is
            ' returned.
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"
            ' Each parameter adds one equality condition. For example "@fldProductLocationActive"
            ' with value True gives "[fldProductLocationActive] = @fldProductLocationActive". The
            ' column comes from the parameter name, so a name that is not a ProductLocation column
            ' makes the server reject the query.
            For Each spParam As SqlClient.SqlParameter In aspParams
                'Ensure parameter name starts with "@"
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The name is written into the SQL as the placeholder, so without "@" the
                    ' condition would read "[x] = x" and compare the column with itself instead of
                    ' with the bound value.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Add parameter to where clause, minus the leading "@"
                alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Conditions are joined with AND, so two parameters narrow the result to rows that
            ' match both. Trim strips every "@" at either end of the name, so
            ' "@@fldProductLocationID" also maps to [fldProductLocationID].
            If alParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            ' The Using blocks dispose the command and the adapter even when Fill throws. The
            ' connection is neither opened nor closed here and stays owned by the caller.
            Using cmDB As New SqlClient.SqlCommand(strSQL, scConnection)
                cmDB.CommandTimeout = 30 'Set timeout
                ' The caller's own parameter objects are bound to the command, so their names
                ' match the placeholders written into the WHERE clause above, one for one.
                cmDB.Parameters.AddRange(aspParams)
                Using daDB As New SqlClient.SqlDataAdapter(cmDB)
                    Dim dsReturn As New clsDsProductLocation
                    ' Rows are placed in the dataset table named "ProductLocation". When nothing
                    ' matches, the dataset is still returned rather than Nothing.
                    daDB.Fill(dsReturn, "ProductLocation")
                    Return dsReturn
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException

            ' Rethrowing here keeps a thread abort from being wrapped by the general handler
            ' below.
            Throw

        Catch ex As Exception
            ' Every other failure is reported with the table name and the original message, and
            ' the original exception is kept as InnerException for diagnosis.
            Throw New ApplicationException("clsDbProductLocation.GetRecord: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    '''<summary>GetRecordLike will return the specified product location data in a dataset. % wildcard can be used in the parameters to match a pattern</summary>
    '''<param name="scConnection">An open connection to the database</param>
    '''<param name="aspParams">One or more parameters to match in the where clause (optional)</param>
    '''<returns>ProductLocation data in a clsDsProductLocation dataset </returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProductLocation

        ' Follows the same flow as GetRecord. The only difference is how each condition is chosen,
        ' which depends on the runtime type of the parameter's value.
        Try
            Dim strSQL As String 'Holds the SQL query

            Dim alParams As New Generic.List(Of String)
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                'Ensure parameter name starts with "@"
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Use LIKE comparator if we are dealing with a string
                If TypeOf spParam.Value Is String Then
                    ' A string value selects LIKE, so "%" and "_" in it act as wildcards. For
                    ' example "@fldProductLocationDescription" = "Bay%" gives
                    ' "[fldProductLocationDescription] LIKE @fldProductLocationDescription", which
                    ' matches descriptions that start with "Bay".
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Values that are not strings, including DBNull and Nothing, fall back to
                    ' equality, so IDs and flags are still matched exactly.
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            Using cmDB As New SqlClient.SqlCommand(strSQL, scConnection)
                cmDB.CommandTimeout = 30 'Set timeout
                ' Parameters are bound only after the loop has checked them all, so one bad name
                ' stops the query before anything is sent.
                cmDB.Parameters.AddRange(aspParams)
                Using daDB As New SqlClient.SqlDataAdapter(cmDB)
                    Dim dsReturn As New clsDsProductLocation
                    daDB.Fill(dsReturn, "ProductLocation")
                    Return dsReturn
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetRecord: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Runs the unfiltered query inside the transaction and keeps only the first row returned, or
    ''' Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrProductLocation

        ' Stays Nothing unless Fill returns at least one row, so callers must test for Nothing
        ' before reading fields.
        Dim drReturn As clsDrProductLocation = Nothing 'The data row to be returned

        Try
            Dim strSQL As String 'Holds the SQL query

            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"

            ' Passing the transaction enlists the command in it. SqlClient refuses to run a
            ' command on a connection with a pending local transaction unless the command carries
            ' that transaction.
            Using cmDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmDB.CommandTimeout = 30 'Set timeout
                Using daDB As New SqlClient.SqlDataAdapter(cmDB)
                    Using dtTemp As New clsDtProductLocation
                        daDB.Fill(dtTemp)
                        ' The query has no ORDER BY, so which row comes first is left to the
                        ' server.
                        If (dtTemp.Rows.Count > 0) Then
                            drReturn = dtTemp.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            ' Only the row-fetching steps are covered here. The Nothing result for an empty table
            ' is not an error and reaches the Return below.
            Throw New ApplicationException("clsDbProductLocation.GetDataRow: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function

    '''<summary>GetDataRow will return the specified Product Location data specified parameters in a data row</summary>
    '''<param name="scConnection">An open connection to the database</param>
    '''<param name="stTransaction">The transaction to be applied to the selects</param>
    '''<param name="aspParams">One or more parameters to match in the where clause (optional)</param>
    '''<returns>Product Location row as a clsDrProductLocation data row or nothing if no row meets the condition </returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrProductLocation

        Dim drReturn As clsDrProductLocation = Nothing 'The data row to be returned

        Try
            Dim strSQL As String 'Holds the SQL query

            Dim alParams As New Generic.List(Of String)
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"
            ' Builds the same equality WHERE clause as GetRecord, but the query runs inside the
            ' caller's transaction.
            For Each spParam As SqlClient.SqlParameter In aspParams
                'Ensure parameter name starts with "@"
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Add parameter to where clause, minus the leading "@"
                alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            ' Binding to the transaction lets the lookup run on a connection that already has an
            ' open local transaction.
            Using cmDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmDB.CommandTimeout = 30 'Set timeout
                cmDB.Parameters.AddRange(aspParams)
                Using daDB As New SqlClient.SqlDataAdapter(cmDB)
                    Using dtTemp As New clsDtProductLocation
                        daDB.Fill(dtTemp)
                        ' Only the first matching row is returned, even when several rows satisfy
                        ' every condition. Its order among them is not fixed, because the query
                        ' has no ORDER BY.
                        If (dtTemp.Rows.Count > 0) Then
                            drReturn = dtTemp.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataRow: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

        ' Nothing here means that no row met the conditions, not that an error occurred, because
        ' errors are rethrown above.
        Return drReturn

    End Function

    '''<summary>GetDataRowLike will return the specified product location data in a data row. % wildcard can be used in the parameters to match a pattern</summary>
    '''<param name="scConnection">An open connection to the database</param>
    '''<param name="stTransaction">The transaction to be applied to the selects</param>
    '''<param name="aspParams">One or more parameters to match in the where clause (optional)</param>
    '''<returns>Product Location row as a clsDrProductLocation data row or nothing if no row meets the condition </returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrProductLocation

        Dim drReturn As clsDrProductLocation = Nothing 'The data row to be returned

        Try
            Dim strSQL As String 'Holds the SQL query

            Dim alParams As New Generic.List(Of String)
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"
            ' Each string value becomes a LIKE condition and any other value an equality, just as
            ' in GetRecordLike.
            For Each spParam As SqlClient.SqlParameter In aspParams
                'Ensure parameter name starts with "@"
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Use LIKE comparator if we are dealing with a string
                If TypeOf spParam.Value Is String Then
                    ' A pattern such as "%Dock%" can match many rows, and only the first of them
                    ' survives below.
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' An ID filter with a Long value still uses "=", so it mixes freely with LIKE
                    ' conditions in one AND chain.
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            Using cmDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmDB.CommandTimeout = 30 'Set timeout
                cmDB.Parameters.AddRange(aspParams)
                Using daDB As New SqlClient.SqlDataAdapter(cmDB)
                    Using dtTemp As New clsDtProductLocation
                        daDB.Fill(dtTemp)
                        If (dtTemp.Rows.Count > 0) Then
                            ' The first row Fill returns is kept. Narrow patterns are needed when
                            ' a specific row is expected.
                            drReturn = dtTemp.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataRow: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Looks up a row by fldProductLocationID alone, using a fixed WHERE clause instead of
    ''' caller-built parameters.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldProductLocationID As Long) As clsDrProductLocation

        Dim drReturn As clsDrProductLocation = Nothing 'The data row to be returned

        Try
            Dim strSQL As String 'Holds the SQL query

            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation] WHERE " & _
             "[fldProductLocationID] = @fldProductLocationID"

            Using cmDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmDB.CommandTimeout = 30 'Set timeout
                ' AddWithValue infers the SQL type from the Long argument, which maps to bigint.
                ' For example 42 gives "WHERE [fldProductLocationID] = @fldProductLocationID" with
                ' @fldProductLocationID = 42.
                cmDB.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                Using daDB As New SqlClient.SqlDataAdapter(cmDB)
                    Using dtTemp As New clsDtProductLocation
                        daDB.Fill(dtTemp)
                        ' No row with that ID leaves drReturn as Nothing.
                        If (dtTemp.Rows.Count > 0) Then
                            drReturn = dtTemp.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataRow: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Returns every row of ProductLocation in a new typed table, read inside the given
    ''' transaction.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtProductLocation

        Try
            Dim strSQL As String 'Holds the SQL query

            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"

            Using cmDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmDB.CommandTimeout = 30 'Set timeout
                Using daDB As New SqlClient.SqlDataAdapter(cmDB)
                    Dim dtReturn As New clsDtProductLocation
                    ' Fill adds rows to a freshly created table, so an empty result gives an empty
                    ' table and never Nothing.
                    daDB.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            ' Other failures are wrapped with the method name, and the original exception is kept
            ' as InnerException.
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' The caller's order-by text is not used as given. BuildProductLocationOrderBy rebuilds it, so
    ''' only known columns and ASC or DESC appear in the SQL.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtProductLocation

        Try
            Dim strSQL As String 'Holds the SQL query

            ' An invalid sort key throws inside the Try, so its ApplicationException is wrapped
            ' again by the Catch below, and the detail sits in InnerException.
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " & _
              "FROM [ProductLocation] ORDER BY " & BuildProductLocationOrderBy(strOrderBy)

            Using cmDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmDB.CommandTimeout = 30 'Set timeout
                Using daDB As New SqlClient.SqlDataAdapter(cmDB)
                    Dim dtReturn As New clsDtProductLocation
                    daDB.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductLocation

        Try
            Dim strSQL As String 'Holds the SQL query

            Dim alParams As New Generic.List(Of String)
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"
            ' Each parameter becomes an equality condition, and an empty ParamArray returns the
            ' whole table.
            For Each spParam As SqlClient.SqlParameter In aspParams
                'Ensure parameter name starts with "@"
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Add parameter to where clause, minus the leading "@"
                alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Without conditions no WHERE keyword is added, which keeps the SQL valid when no
            ' parameters are passed.
            If alParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            Using cmDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmDB.CommandTimeout = 30 'Set timeout
                cmDB.Parameters.AddRange(aspParams)
                Using daDB As New SqlClient.SqlDataAdapter(cmDB)
                    Dim dtReturn As New clsDtProductLocation
                    daDB.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filters with equality conditions and then sorts. The sort text is checked by
    ''' BuildProductLocationOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductLocation

        Try
            Dim strSQL As String 'Holds the SQL query

            Dim alParams As New Generic.List(Of String)
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"
            ' The checks and conditions match the unsorted GetDataTable overload.
            For Each spParam As SqlClient.SqlParameter In aspParams
                'Ensure parameter name starts with "@"
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Add parameter to where clause, minus the leading "@"
                alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If
            ' ORDER BY is appended after any WHERE clause, because SQL requires that order. For
            ' example "fldProductLocationDescription" plus one ID parameter gives "... WHERE
            ' [fldProductLocationID] = @fldProductLocationID ORDER BY
            ' [fldProductLocationDescription]".
            strSQL &= " ORDER BY " & BuildProductLocationOrderBy(strOrderBy)

            Using cmDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmDB.CommandTimeout = 30 'Set timeout
                cmDB.Parameters.AddRange(aspParams)
                Using daDB As New SqlClient.SqlDataAdapter(cmDB)
                    Dim dtReturn As New clsDtProductLocation
                    daDB.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns every matching row, not only the first, using LIKE for string values and equality
    ''' for all other values.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductLocation

        Try
            Dim strSQL As String 'Holds the SQL query

            Dim alParams As New Generic.List(Of String)
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                'Ensure parameter name starts with "@"
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Use LIKE comparator if we are dealing with a string
                If TypeOf spParam.Value Is String Then
                    ' A string with no wildcard still goes through LIKE, so "Bay" matches only
                    ' "Bay", subject to the column's collation.
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If

            Using cmDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmDB.CommandTimeout = 30 'Set timeout
                cmDB.Parameters.AddRange(aspParams)
                Using daDB As New SqlClient.SqlDataAdapter(cmDB)
                    Dim dtReturn As New clsDtProductLocation
                    daDB.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE and equality filtering of GetDataTableLike with the checked ORDER BY of
    ''' the Sort variants.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductLocation

        Try
            Dim strSQL As String 'Holds the SQL query

            Dim alParams As New Generic.List(Of String)
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                'Ensure parameter name starts with "@"
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Use LIKE comparator if we are dealing with a string
                If TypeOf spParam.Value Is String Then
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")
            End If
            ' Sorting is added last, after the WHERE clause, and an invalid key aborts the call
            ' before the command is created.
            strSQL &= " ORDER BY " & BuildProductLocationOrderBy(strOrderBy)

            Using cmDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmDB.CommandTimeout = 30 'Set timeout
                cmDB.Parameters.AddRange(aspParams)
                Using daDB As New SqlClient.SqlDataAdapter(cmDB)
                    Dim dtReturn As New clsDtProductLocation
                    daDB.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a typed table holding the rows whose fldProductLocationID equals the given value,
    ''' which is empty when none match.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldProductLocationID As Long) As clsDtProductLocation

        Try
            Dim strSQL As String 'Holds the SQL query

            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation] WHERE " & _
             "[fldProductLocationID] = @fldProductLocationID"

            Using cmDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmDB.CommandTimeout = 30 'Set timeout
                ' The value is bound as a parameter rather than pasted into the SQL text, so the
                ' statement text stays the same for every ID.
                cmDB.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                Using daDB As New SqlClient.SqlDataAdapter(cmDB)
                    Dim dtReturn As New clsDtProductLocation
                    daDB.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filters by ID and then sorts. The order only affects rows that share this ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldProductLocationID As Long) As clsDtProductLocation

        Try
            Dim strSQL As String 'Holds the SQL query

            ' BuildProductLocationOrderBy runs while the string is built, so an invalid sort key
            ' throws before any database work.
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation] WHERE " & _
              "[fldProductLocationID] = @fldProductLocationID ORDER BY " & BuildProductLocationOrderBy(strOrderBy)

            Using cmDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmDB.CommandTimeout = 30 'Set timeout
                cmDB.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                Using daDB As New SqlClient.SqlDataAdapter(cmDB)
                    Dim dtReturn As New clsDtProductLocation
                    daDB.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the whole table in the typed dataset form, read inside the given transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsProductLocation

        Try
            Dim strSQL As String 'Holds the SQL query

            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] FROM [ProductLocation]"

            Using cmDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmDB.CommandTimeout = 30 'Set timeout
                Using daDB As New SqlClient.SqlDataAdapter(cmDB)
                    Dim dsReturn As New clsDsProductLocation
                    ' Fill creates or fills the dataset table named "ProductLocation", which
                    ' matches the name used by GetRecord.
                    daDB.Fill(dsReturn, "ProductLocation")
                    Return dsReturn
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gives the dataset form of GetDataTableSort: the same checked ORDER BY, with no filter.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsProductLocation

        Try
            Dim strSQL As String 'Holds the SQL query

            ' An order-by failure is caught by this method's Catch and reported as a GetDataSet
            ' error.
            strSQL = "SELECT [fldProductLocationID], [fldProductLocationDescription], [fldProductLocationActive] " & _
              "FROM [ProductLocation] ORDER BY " & BuildProductLocationOrderBy(strOrderBy)

            Using cmDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmDB.CommandTimeout = 30 'Set timeout
                Using daDB As New SqlClient.SqlDataAdapter(cmDB)
                    Dim dsReturn As New clsDsProductLocation
                    daDB.Fill(dsReturn, "ProductLocation")
                    Return dsReturn
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & ex.Message, ex)
        End Try

    End Function

    '''<summary>Rebuilds an order by list from the ProductLocation columns, each optionally followed by ASC or DESC</summary>
    Private Shared Function BuildProductLocationOrderBy(ByVal strOrderBy As String) As String

        ' Only these three names can reach the SQL, and a matched column is always written in the
        ' spelling listed here.
        Dim astrColumns() As String = {"fldProductLocationID", "fldProductLocationDescription", "fldProductLocationActive"}
        Dim alItems As New Generic.List(Of String)

        ' Each comma-separated item is one sort key. An empty input or a trailing comma yields an
        ' empty item, which fails the part-count check below.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Splits on spaces, tabs and line breaks and drops empty pieces, so "
            ' fldProductLocationID   DESC " gives exactly two parts.
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' One part is a bare column and two parts are a column and a direction. Anything else,
            ' such as "fldProductLocationID DESC x", is refused.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid order by clause: " & strOrderBy)
            End If
            Dim strColumn As String = astrParts(0)
            ' Removes one pair of surrounding brackets, so "[fldProductLocationID]" is looked up
            ' as fldProductLocationID. "[]" has only two characters and is kept as is, so it fails
            ' the lookup.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            Dim strMatch As String = Nothing
            For Each strKnown As String In astrColumns
                ' The comparison ignores case, so "FLDPRODUCTLOCATIONID" matches and is emitted as
                ' "[fldProductLocationID]".
                If String.Equals(strKnown, strColumn, StringComparison.OrdinalIgnoreCase) Then
                    strMatch = strKnown
                    Exit For
                End If
            Next
            ' A name that is not in the list stops the whole call, so no partial ORDER BY is ever
            ' returned.
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid order by column: " & strColumn)
            End If
            ' With no direction given, nothing is appended and the server's default ascending
            ' order applies.
            Dim strDirection As String = ""
            If astrParts.Length = 2 Then
                ' Only ASC or DESC is accepted, in any case, and it is written back in upper case.
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " DESC"
                Else
                    Throw New ApplicationException("Invalid order by direction: " & astrParts(1))
                End If
            End If
            ' Each item is rebuilt from the list entry and fixed text, so nothing typed by the
            ' caller is copied into the SQL.
            alItems.Add("[" & strMatch & "]" & strDirection)
        Next

        ' For example, "fldProductLocationDescription desc, [fldProductLocationID]" returns
        ' "[fldProductLocationDescription] DESC, [fldProductLocationID]".
        Return Join(alItems.ToArray, ", ")

    End Function

#End Region

End Class
