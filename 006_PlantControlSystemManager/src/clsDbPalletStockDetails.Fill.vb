Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPalletStockDetails
#Region "Methods"
    ''' <summary>
    ''' Fills a DataSet with data from table 'PalletStockDetails'
    ''' </summary>
    ''' <param name="dsDataSet">DataSet that implements the Tables property. Data adapters automatically create or modify tables, columns, and constraints in a DataSet to match those in the data source if not present. Calling this method creates DataTables based on the column names in a SELECT statement. New tables contain columns for each field returned by the SELECT statement. In addition, a new table is given a unique name of "TableN", where N represent numbers, starting with zero. If two or more columns have the same name, the first instance receive the name "column", and following ones receive the name "ColumnN", by of incrementing integers for N. If a table currently exists within the DataSet with the same name, the table is updated with incoming data using primary key information, if present. Otherwise, incoming data is simply appended to the existing table.
    ''' </param>
    ''' <param name="strOrderBy">SQL ORDER BY clause</param>
    ''' <remarks>
    ''' If you specify a table name that appears in the dataset already, the Fill method will refresh the existing data, but will not add duplicate data.
    ''' 
    ''' The SELECT statement and connection to the database are automatically manage by this method, and are completely encapsulated.
    ''' 
    ''' The connection properties are retrieved from the modGlobals module.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        Try
            ' The ORDER BY text is concatenated into the SQL, so it may contain only column
            ' names, each with an optional ASC or DESC. "[fldPalletStockDateTime] DESC,
            ' fldTransactionID" passes this check. Any semicolon, quote, parenthesis or hyphen
            ' fails it. A null or empty value is not checked by this test.
            If (Not String.IsNullOrEmpty(strOrderBy)) AndAlso (Not Regex.IsMatch(strOrderBy, SortListPattern)) Then
                Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' The validated sort text goes straight after ORDER BY with no WHERE, so the whole
            ' table is returned in that order.
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails] ORDER BY " & OrderByTerm(strOrderBy)
            Using scPcsConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scPcsConnection.Open()
                Using cmdPcsCommand = New SqlClient.SqlCommand(strSQL, scPcsConnection)
                    ' The timeout is in seconds. A query that exceeds it raises a SqlException,
                    ' which the handler below wraps.
                    cmdPcsCommand.CommandTimeout = 30
                    Using daPcsDataAdapter = New SqlClient.SqlDataAdapter(cmdPcsCommand)
                        ' The destination table name is fixed, so all overloads write to the same
                        ' DataTable. Repeated calls merge rows by primary key when the DataTable
                        ' has one, and otherwise append them, so the same row can appear twice.
                        daPcsDataAdapter.Fill(dsDataSet, "PalletStockDetails")

                    End Using
                End Using
                ' Dispose at End Using also closes the connection, so one is still released if
                ' Fill throws before this line.
                scPcsConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            ' Every failure inside the Try is rethrown as ApplicationException with the original
            ' as InnerException. This includes the ArgumentException from the ORDER BY check, the
            ' missing "@" error, connection failures and command timeouts. Callers that need the
            ' specific cause must inspect InnerException.
            Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table """ & "PalletStockDetails" & """: " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with data from table 'PalletStockDetails'
    ''' </summary>
    ''' <param name="dsDataSet">DataSet that implements the Tables property. Data adapters automatically create or modify tables, columns, and constraints in a DataSet to match those in the data source if not present. Calling this method creates DataTables based on the column names in a SELECT statement. New tables contain columns for each field returned by the SELECT statement. In addition, a new table is given a unique name of "TableN", where N represent numbers, starting with zero. If two or more columns have the same name, the first instance receive the name "column", and following ones receive the name "ColumnN", by of incrementing integers for N. If a table currently exists within the DataSet with the same name, the table is updated with incoming data using primary key information, if present. Otherwise, incoming data is simply appended to the existing table.
    ''' </param>
    ''' <param name="aspParams">One or more SQLParameter objects. You must specify the SQL parameter, its name, and data type.</param>
    ''' <remarks>
    ''' If you specify a table name that appears in the dataset already, the Fill method will refresh the existing data, but will not add duplicate data.
    ''' 
    ''' The SELECT statement and connection to the database are automatically manage by this method, and are completely encapsulated.
    ''' 
    ''' The connection properties are retrieved from the modGlobals module.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Filters by exact match on each parameter's column and opens its own connection for the
        ' call.
        Try
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"
            Dim strWhere As New Collections.Generic.List(Of String)
            Dim aspParam As SqlClient.SqlParameter

            For Each aspParam In aspParams
                ' Every parameter name must start with "@", because that name is reused both as
                ' the column name and as the placeholder. The check runs before any connection is
                ' opened, so a bad name makes no database call.
                If (Not aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The column name is the parameter name with the "@" removed, bracketed as an
                ' identifier. "@fldTransactionID" becomes "[fldTransactionID] =
                ' @fldTransactionID". A name that is not a column of PalletStockDetails therefore
                ' fails on the server with an invalid column error, wrapped below.
                strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' The conditions are joined with AND, so every parameter must match. With no
            ' parameters no WHERE clause is added and every row of the table is loaded.
            If (strWhere.Count > 0) Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")

            Using scPcsConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scPcsConnection.Open()
                Using cmdPcsCommand = New SqlClient.SqlCommand(strSQL, scPcsConnection)
                    cmdPcsCommand.CommandTimeout = 30
                    ' Each parameter object joins this command's SqlParameterCollection, and
                    ' ADO.NET rejects a parameter that already belongs to another collection.
                    ' Callers should therefore build new SqlParameter objects for every call
                    ' rather than reuse ones passed to an earlier Fill.
                    cmdPcsCommand.Parameters.AddRange(aspParams)
                    Using daPcsDataAdapter = New SqlClient.SqlDataAdapter(cmdPcsCommand)
                        daPcsDataAdapter.Fill(dsDataSet, "PalletStockDetails")

                    End Using
                End Using
                scPcsConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table """ & "PalletStockDetails" & """: " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with data from table 'PalletStockDetails'
    ''' </summary>
    ''' <param name="dsDataSet">DataSet that implements the Tables property. Data adapters automatically create or modify tables, columns, and constraints in a DataSet to match those in the data source if not present. Calling this method creates DataTables based on the column names in a SELECT statement. New tables contain columns for each field returned by the SELECT statement. In addition, a new table is given a unique name of "TableN", where N represent numbers, starting with zero. If two or more columns have the same name, the first instance receive the name "column", and following ones receive the name "ColumnN", by of incrementing integers for N. If a table currently exists within the DataSet with the same name, the table is updated with incoming data using primary key information, if present. Otherwise, incoming data is simply appended to the existing table.
    ''' </param>
    ''' <param name="strOrderBy">SQL ORDER BY clause</param>
    ''' <param name="aspParams">One or more SQLParameter objects. You must specify the SQL parameter, its name, and data type.</param>
    ''' <remarks>
    ''' If you specify a table name that appears in the dataset already, the Fill method will refresh the existing data, but will not add duplicate data.
    ''' 
    ''' The SELECT statement and connection to the database are automatically manage by this method, and are completely encapsulated.
    ''' 
    ''' The connection properties are retrieved from the modGlobals module.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Exact-match filter plus sort. The WHERE clause is built first so that ORDER BY always
        ' comes last in the statement.
        Try
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"
            Dim strWhere As New Collections.Generic.List(Of String)
            Dim aspParam As SqlClient.SqlParameter

            For Each aspParam In aspParams
                If (Not aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The parameter name without "@" is used as the column name, for example
                ' "@fldPalletStockID" gives "[fldPalletStockID] = @fldPalletStockID".
                strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' All conditions are combined with AND. With an empty parameter list the query returns
            ' the whole table, in the requested order.
            If (strWhere.Count > 0) Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            ' The ORDER BY check runs after the WHERE text is built but before any connection is
            ' opened, so a rejected clause costs no database round trip. Only column names, each
            ' with an optional ASC or DESC, are allowed.
            If (Not String.IsNullOrEmpty(strOrderBy)) AndAlso (Not Regex.IsMatch(strOrderBy, SortListPattern)) Then
                Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scPcsConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scPcsConnection.Open()
                Using cmdPcsCommand = New SqlClient.SqlCommand(strSQL, scPcsConnection)
                    cmdPcsCommand.CommandTimeout = 30
                    ' The parameters join this command's collection, so the same SqlParameter
                    ' objects cannot be passed to a later call. The same rule applies to every
                    ' overload that adds aspParams.
                    cmdPcsCommand.Parameters.AddRange(aspParams)
                    Using daPcsDataAdapter = New SqlClient.SqlDataAdapter(cmdPcsCommand)
                        daPcsDataAdapter.Fill(dsDataSet, "PalletStockDetails")

                    End Using
                End Using
                scPcsConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table """ & "PalletStockDetails" & """: " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with data from table 'PalletStockDetails'
    ''' </summary>
    ''' <param name="dsDataSet">DataSet that implements the Tables property. Data adapters automatically create or modify tables, columns, and constraints in a DataSet to match those in the data source if not present. Calling this method creates DataTables based on the column names in a SELECT statement. New tables contain columns for each field returned by the SELECT statement. In addition, a new table is given a unique name of "TableN", where N represent numbers, starting with zero. If two or more columns have the same name, the first instance receive the name "column", and following ones receive the name "ColumnN", by of incrementing integers for N. If a table currently exists within the DataSet with the same name, the table is updated with incoming data using primary key information, if present. Otherwise, incoming data is simply appended to the existing table.
    ''' </param>
    ''' <param name="aspParams">One or more SQLParameter objects. You must specify the SQL parameter, its name, and data type.</param>
    ''' <remarks>
    ''' If you specify a table name that appears in the dataset already, the Fill method will refresh the existing data, but will not add duplicate data.
    ''' 
    ''' The SELECT statement and connection to the database are automatically manage by this method, and are completely encapsulated.
    ''' 
    ''' The connection properties are retrieved from the modGlobals module.
    ''' </remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Pattern filter: String parameters use LIKE and all others use equality. The method opens
        ' its own connection.
        Try
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"
            Dim strWhere As New Collections.Generic.List(Of String)
            Dim aspParam As SqlClient.SqlParameter

            For Each aspParam In aspParams
                If (Not aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' A String value switches that column to LIKE, so the caller supplies the pattern,
                ' for example Value "12%" on "@fldTransactionID" gives "[fldTransactionID] LIKE
                ' @fldTransactionID". Any other value type, such as Long or Date, falls through to
                ' an equality test.
                If (TypeOf aspParam.Value Is String) Then
                    strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' The conditions are ANDed. With no parameters the whole table is loaded.
            If (strWhere.Count > 0) Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")

            Using scPcsConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scPcsConnection.Open()
                Using cmdPcsCommand = New SqlClient.SqlCommand(strSQL, scPcsConnection)
                    cmdPcsCommand.CommandTimeout = 30
                    ' The collection takes ownership of these parameters, so build fresh ones for
                    ' each call. String values keep their LIKE wildcards exactly as supplied.
                    cmdPcsCommand.Parameters.AddRange(aspParams)
                    Using daPcsDataAdapter = New SqlClient.SqlDataAdapter(cmdPcsCommand)
                        daPcsDataAdapter.Fill(dsDataSet, "PalletStockDetails")

                    End Using
                End Using
                scPcsConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table """ & "PalletStockDetails" & """: " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with data from table 'PalletStockDetails' (LIKE filter)
    ''' </summary>
    ''' <param name="dsDataSet">DataSet that implements the Tables property. Data adapters automatically create or modify tables, columns, and constraints in a DataSet to match those in the data source if not present. Calling this method creates DataTables based on the column names in a SELECT statement. New tables contain columns for each field returned by the SELECT statement. In addition, a new table is given a unique name of "TableN", where N represent numbers, starting with zero. If two or more columns have the same name, the first instance receive the name "column", and following ones receive the name "ColumnN", by of incrementing integers for N. If a table currently exists within the DataSet with the same name, the table is updated with incoming data using primary key information, if present. Otherwise, incoming data is simply appended to the existing table.
    ''' </param>
    ''' <param name="strOrderBy">SQL ORDER BY clause</param>
    ''' <param name="aspParams">One or more SQLParameter objects. You must specify the SQL parameter, its name, and data type.</param>
    ''' <remarks>
    ''' If you specify a table name that appears in the dataset already, the Fill method will refresh the existing data, but will not add duplicate data.
    ''' 
    ''' The SELECT statement and connection to the database are automatically manage by this method, and are completely encapsulated.
    ''' 
    ''' The connection properties are retrieved from the modGlobals module.
    ''' </remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Pattern filter with sort. The conditions are built first, then the validated ORDER BY
        ' text is appended.
        Try
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"
            Dim strWhere As New Collections.Generic.List(Of String)
            Dim aspParam As SqlClient.SqlParameter

            For Each aspParam In aspParams
                If (Not aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' A String value makes the condition a LIKE pattern match, with the caller's
                ' wildcards. Every other type uses equality.
                If (TypeOf aspParam.Value Is String) Then
                    strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If (strWhere.Count > 0) Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            ' The sort text is validated before it is appended and before the connection opens.
            ' The same column-list rule applies as in the other sorting overloads.
            If (Not String.IsNullOrEmpty(strOrderBy)) AndAlso (Not Regex.IsMatch(strOrderBy, SortListPattern)) Then
                Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scPcsConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scPcsConnection.Open()
                Using cmdPcsCommand = New SqlClient.SqlCommand(strSQL, scPcsConnection)
                    cmdPcsCommand.CommandTimeout = 30
                    ' The parameters belong to this command after this line and cannot be reused
                    ' in another call.
                    cmdPcsCommand.Parameters.AddRange(aspParams)
                    Using daPcsDataAdapter = New SqlClient.SqlDataAdapter(cmdPcsCommand)
                        daPcsDataAdapter.Fill(dsDataSet, "PalletStockDetails")

                    End Using
                End Using
                scPcsConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table """ & "PalletStockDetails" & """: " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with data from table 'PalletStockDetails'
    ''' </summary>
    ''' <param name="dsDataSet">DataSet that implements the Tables property. Data adapters automatically create or modify tables, columns, and constraints in a DataSet to match those in the data source if not present. Calling this method creates DataTables based on the column names in a SELECT statement. New tables contain columns for each field returned by the SELECT statement. In addition, a new table is given a unique name of "TableN", where N represent numbers, starting with zero. If two or more columns have the same name, the first instance receive the name "column", and following ones receive the name "ColumnN", by of incrementing integers for N. If a table currently exists within the DataSet with the same name, the table is updated with incoming data using primary key information, if present. Otherwise, incoming data is simply appended to the existing table.
    ''' </param>
    ''' <param name="lngfldPalletStockID">Key of type Long</param>
    ''' <param name="lngfldTransactionID">Key of type Long</param>
    ''' <param name="dtfldPalletStockDateTime">Key of type Date</param>
    ''' <remarks>
    ''' If you specify a table name that appears in the dataset already, the Fill method will refresh the existing data, but will not add duplicate data.
    ''' 
    ''' The SELECT statement and connection to the database are automatically manage by this method, and are completely encapsulated.
    ''' 
    ''' The connection properties are retrieved from the modGlobals module.
    ''' 
    ''' This overload returns a single row whose primary key is specified in the method parameters.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldPalletStockID As Long, ByVal lngfldTransactionID As Long, ByVal dtfldPalletStockDateTime As Date)

        ' Looks up one row by its three key columns, using fixed SQL and typed parameters on a new
        ' connection.
        Try
            ' All three key columns must match, so at most the single row with that composite key
            ' is returned. No row leaves the DataTable unchanged.
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"
            Using scPcsConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scPcsConnection.Open()
                Using cmdPcsCommand = New SqlClient.SqlCommand(strSQL, scPcsConnection)
                    cmdPcsCommand.CommandTimeout = 30
                    cmdPcsCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                    cmdPcsCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                    ' This is an exact equality on the date-time, so the full time part must be
                    ' given, not just the date.
                    cmdPcsCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                    Using daPcsDataAdapter = New SqlClient.SqlDataAdapter(cmdPcsCommand)
                        daPcsDataAdapter.Fill(dsDataSet, "PalletStockDetails")

                    End Using
                End Using
                scPcsConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table """ & "PalletStockDetails" & """: " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with data from table 'PalletStockDetails'
    ''' </summary>
    ''' <param name="dsDataSet">DataSet that implements the Tables property. Data adapters automatically create or modify tables, columns, and constraints in a DataSet to match those in the data source if not present. Calling this method creates DataTables based on the column names in a SELECT statement. New tables contain columns for each field returned by the SELECT statement. In addition, a new table is given a unique name of "TableN", where N represent numbers, starting with zero. If two or more columns have the same name, the first instance receive the name "column", and following ones receive the name "ColumnN", by of incrementing integers for N. If a table currently exists within the DataSet with the same name, the table is updated with incoming data using primary key information, if present. Otherwise, incoming data is simply appended to the existing table.
    ''' </param>
    ''' <param name="strOrderBy">SQL ORDER BY clause</param>
    ''' <param name="lngfldPalletStockID">Key of type Long</param>
    ''' <param name="lngfldTransactionID">Key of type Long</param>
    ''' <param name="dtfldPalletStockDateTime">Key of type Date</param>
    ''' <remarks>
    ''' If you specify a table name that appears in the dataset already, the Fill method will refresh the existing data, but will not add duplicate data.
    ''' 
    ''' The SELECT statement and connection to the database are automatically manage by this method, and are completely encapsulated.
    ''' 
    ''' The connection properties are retrieved from the modGlobals module.
    ''' 
    ''' This overload returns a single row whose primary key is specified in the method parameters.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldPalletStockID As Long, ByVal lngfldTransactionID As Long, ByVal dtfldPalletStockDateTime As Date)

        Try
            ' The sort text is validated before any SQL or connection exists, so a rejected clause
            ' never reaches the server.
            If (Not String.IsNullOrEmpty(strOrderBy)) AndAlso (Not Regex.IsMatch(strOrderBy, SortListPattern)) Then
                Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' The key filter is built with fixed placeholders, and only the validated sort text is
            ' concatenated.
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime ORDER BY " & OrderByTerm(strOrderBy)
            Using scPcsConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scPcsConnection.Open()
                Using cmdPcsCommand = New SqlClient.SqlCommand(strSQL, scPcsConnection)
                    cmdPcsCommand.CommandTimeout = 30
                    cmdPcsCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                    cmdPcsCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                    ' The date-time key must match exactly, including its time part.
                    cmdPcsCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                    Using daPcsDataAdapter = New SqlClient.SqlDataAdapter(cmdPcsCommand)
                        daPcsDataAdapter.Fill(dsDataSet, "PalletStockDetails")

                    End Using
                End Using
                scPcsConnection.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table """ & "PalletStockDetails" & """: " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with data from table 'PalletStockDetails'
    ''' </summary>
    ''' <param name="dsDataSet">DataSet that implements the Tables property. Data adapters automatically create or modify tables, columns, and constraints in a DataSet to match those in the data source if not present. Calling this method creates DataTables based on the column names in a SELECT statement. New tables contain columns for each field returned by the SELECT statement. In addition, a new table is given a unique name of "TableN", where N represent numbers, starting with zero. If two or more columns have the same name, the first instance receive the name "column", and following ones receive the name "ColumnN", by of incrementing integers for N. If a table currently exists within the DataSet with the same name, the table is updated with incoming data using primary key information, if present. Otherwise, incoming data is simply appended to the existing table.
    ''' </param>
    ''' <param name="scConnection">An existing SqlConnection to the PCS database in the specified state.</param>
    ''' <remarks>
    ''' If you specify a table name that appears in the dataset already, the Fill method will refresh the existing data, but will not add duplicate data.
    ''' 
    ''' The SELECT statement is automatically generated by this method, and is completely encapsulated.
    ''' 
    ''' Use this method if the connection to the database has already been created. Use the CommandTimeout is set to 30 seconds. If you need to set a different CommandTimeout, or want to return only a subset of records, use the overload that takes by WHERE or ORDER BY clause.
    ''' 
    ''' To return selected fields, or to concatenate tables, use a different overload, or modify the auto-generated code.
    ''' 
    '''   If you need to perform batch updates to the database, use the SqlDataAdapter.Update methods instead.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)

        ' Loads the whole table on the caller's connection, without a filter or sort.
        Try
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"
            ' The connection is owned by the caller and is neither opened, closed nor disposed
            ' here. SqlDataAdapter.Fill opens a closed connection and closes it again afterwards,
            ' and it leaves an already open connection open, so the caller's state is kept.
            Using cmdPcsCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdPcsCommand.CommandTimeout = 30
                Using daPcsDataAdapter = New SqlClient.SqlDataAdapter(cmdPcsCommand)
                    ' The rows go to the shared "PalletStockDetails" DataTable. Without a primary
                    ' key on that DataTable, a second fill appends duplicates.
                    daPcsDataAdapter.Fill(dsDataSet, "PalletStockDetails")

                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table """ & "PalletStockDetails" & """: " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with data from table 'PalletStockDetails'
    ''' </summary>
    ''' <param name="dsDataSet">DataSet that implements the Tables property. Data adapters automatically create or modify tables, columns, and constraints in a DataSet to match those in the data source if not present. Calling this method creates DataTables based on the column names in a SELECT statement. New tables contain columns for each field returned by the SELECT statement. In addition, a new table is given a unique name of "TableN", where N represent numbers, starting with zero. If two or more columns have the same name, the first instance receive the name "column", and following ones receive the name "ColumnN", by of incrementing integers for N. If a table currently exists within the DataSet with the same name, the table is updated with incoming data using primary key information, if present. Otherwise, incoming data is simply appended to the existing table.
    ''' </param>
    ''' <param name="strOrderBy">SQL ORDER BY clause</param>
    ''' <param name="scConnection">An existing SqlConnection to the PCS database in the specified state.</param>
    ''' <remarks>
    ''' If you specify a table name that appears in the dataset already, the Fill method will refresh the existing data, but will not add duplicate data.
    ''' 
    ''' The SELECT statement is automatically generated by this method, and is completely encapsulated.
    ''' 
    ''' Use this method if the connection to the database has already been created. Use the CommandTimeout is set to 30 seconds. If you need to set a different CommandTimeout, or want to return only a subset of records, use the overload that takes by WHERE or ORDER BY clause.
    ''' 
    ''' To return selected fields, or to concatenate tables, use a different overload, or modify the auto-generated code.
    ''' 
    '''   If you need to perform batch updates to the database, use the SqlDataAdapter.Update methods instead.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)

        Try
            ' The sort text is validated before the command is created on the caller's connection.
            ' On rejection the connection is left untouched.
            If (Not String.IsNullOrEmpty(strOrderBy)) AndAlso (Not Regex.IsMatch(strOrderBy, SortListPattern)) Then
                Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' This returns the whole table, sorted, on the caller's connection.
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails] ORDER BY " & OrderByTerm(strOrderBy)
            ' The caller's connection is used as is. Fill opens it only if it is closed and
            ' restores it afterwards, and disposing the command does not close it.
            Using cmdPcsCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdPcsCommand.CommandTimeout = 30
                Using daPcsDataAdapter = New SqlClient.SqlDataAdapter(cmdPcsCommand)
                    daPcsDataAdapter.Fill(dsDataSet, "PalletStockDetails")

                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table """ & "PalletStockDetails" & """: " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with data from table 'PalletStockDetails'
    ''' </summary>
    ''' <param name="dsDataSet">DataSet that implements the Tables property. Data adapters automatically create or modify tables, columns, and constraints in a DataSet to match those in the data source if not present. Calling this method creates DataTables based on the column names in a SELECT statement. New tables contain columns for each field returned by the SELECT statement. In addition, a new table is given a unique name of "TableN", where N represent numbers, starting with zero. If two or more columns have the same name, the first instance receive the name "column", and following ones receive the name "ColumnN", by of incrementing integers for N. If a table currently exists within the DataSet with the same name, the table is updated with incoming data using primary key information, if present. Otherwise, incoming data is simply appended to the existing table.
    ''' </param>
    ''' <param name="scConnection">An existing SqlConnection to the PCS database in the specified state.</param>
    ''' <param name="aspParams">One or more SQLParameter objects. You must specify the SQL parameter, its name, and data type.</param>
    ''' <remarks>
    ''' If you specify a table name that appears in the dataset already, the Fill method will refresh the existing data, but will not add duplicate data.
    ''' 
    ''' The SELECT statement is automatically generated by this method, and is completely encapsulated.
    ''' 
    ''' Use this method if the connection to the database has already been created. Use the CommandTimeout is set to 30 seconds. If you need to set a different CommandTimeout, or want to return only a subset of records, use the overload that takes by WHERE or ORDER BY clause.
    ''' 
    ''' To return selected fields, or to concatenate tables, use a different overload, or modify the auto-generated code.
    ''' 
    '''   If you need to perform batch updates to the database, use the SqlDataAdapter.Update methods instead.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Exact-match filter run on the caller's connection. The caller's connection state is left
        ' unchanged afterwards.
        Try
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"
            Dim strWhere As New Collections.Generic.List(Of String)
            Dim aspParam As SqlClient.SqlParameter

            For Each aspParam In aspParams
                If (Not aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The column is taken from the parameter name, so "@fldPalletStockID" filters on
                ' [fldPalletStockID].
                strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' The conditions are ANDed. With zero parameters every row is read on the caller's
            ' connection.
            If (strWhere.Count > 0) Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")

            ' The connection stays under the caller's control and is not disposed with the
            ' command.
            Using cmdPcsCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdPcsCommand.CommandTimeout = 30
                ' The caller's connection and these parameters meet here. The parameters become
                ' owned by this command's collection and must not be passed again.
                cmdPcsCommand.Parameters.AddRange(aspParams)
                Using daPcsDataAdapter = New SqlClient.SqlDataAdapter(cmdPcsCommand)
                    daPcsDataAdapter.Fill(dsDataSet, "PalletStockDetails")

                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table """ & "PalletStockDetails" & """: " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with data from table 'PalletStockDetails'
    ''' </summary>
    ''' <param name="dsDataSet">DataSet that implements the Tables property. Data adapters automatically create or modify tables, columns, and constraints in a DataSet to match those in the data source if not present. Calling this method creates DataTables based on the column names in a SELECT statement. New tables contain columns for each field returned by the SELECT statement. In addition, a new table is given a unique name of "TableN", where N represent numbers, starting with zero. If two or more columns have the same name, the first instance receive the name "column", and following ones receive the name "ColumnN", by of incrementing integers for N. If a table currently exists within the DataSet with the same name, the table is updated with incoming data using primary key information, if present. Otherwise, incoming data is simply appended to the existing table.
    ''' </param>
    ''' <param name="strOrderBy">SQL ORDER BY clause</param>
    ''' <param name="scConnection">An existing SqlConnection to the PCS database in the specified state.</param>
    ''' <param name="aspParams">One or more SQLParameter objects. You must specify the SQL parameter, its name, and data type.</param>
    ''' <remarks>
    ''' If you specify a table name that appears in the dataset already, the Fill method will refresh the existing data, but will not add duplicate data.
    ''' 
    ''' The SELECT statement is automatically generated by this method, and is completely encapsulated.
    ''' 
    ''' Use this method if the connection to the database has already been created. Use the CommandTimeout is set to 30 seconds. If you need to set a different CommandTimeout, or want to return only a subset of records, use the overload that takes by WHERE or ORDER BY clause.
    ''' 
    ''' To return selected fields, or to concatenate tables, use a different overload, or modify the auto-generated code.
    ''' 
    '''   If you need to perform batch updates to the database, use the SqlDataAdapter.Update methods instead.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Exact-match filter and sort on the caller's connection.
        Try
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"
            Dim strWhere As New Collections.Generic.List(Of String)
            Dim aspParam As SqlClient.SqlParameter

            For Each aspParam In aspParams
                If (Not aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The column comes from the parameter name with "@" stripped. Each parameter adds
                ' one equality condition.
                strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If (strWhere.Count > 0) Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            ' The ORDER BY text is checked after the WHERE conditions and before the command runs
            ' on the caller's connection.
            If (Not String.IsNullOrEmpty(strOrderBy)) AndAlso (Not Regex.IsMatch(strOrderBy, SortListPattern)) Then
                Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The caller owns scConnection, so there is no Using block for it here. Only the
            ' command and adapter are released.
            Using cmdPcsCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdPcsCommand.CommandTimeout = 30
                ' The parameter objects become part of this command's collection and are not
                ' reusable in a later call.
                cmdPcsCommand.Parameters.AddRange(aspParams)
                Using daPcsDataAdapter = New SqlClient.SqlDataAdapter(cmdPcsCommand)
                    daPcsDataAdapter.Fill(dsDataSet, "PalletStockDetails")

                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table """ & "PalletStockDetails" & """: " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with data from table 'PalletStockDetails'
    ''' </summary>
    ''' <param name="dsDataSet">DataSet that implements the Tables property. Data adapters automatically create or modify tables, columns, and constraints in a DataSet to match those in the data source if not present. Calling this method creates DataTables based on the column names in a SELECT statement. New tables contain columns for each field returned by the SELECT statement. In addition, a new table is given a unique name of "TableN", where N represent numbers, starting with zero. If two or more columns have the same name, the first instance receive the name "column", and following ones receive the name "ColumnN", by of incrementing integers for N. If a table currently exists within the DataSet with the same name, the table is updated with incoming data using primary key information, if present. Otherwise, incoming data is simply appended to the existing table.
    ''' </param>
    ''' <param name="scConnection">An existing SqlConnection to the PCS database in the specified state.</param>
    ''' <param name="aspParams">One or more SQLParameter objects. You must specify the SQL parameter, its name, and data type.</param>
    ''' <remarks>
    ''' If you specify a table name that appears in the dataset already, the Fill method will refresh the existing data, but will not add duplicate data.
    ''' 
    ''' The SELECT statement is automatically generated by this method, and is completely encapsulated.
    ''' 
    ''' Use this method if the connection to the database has already been created. Use the CommandTimeout is set to 30 seconds. If you need to set a different CommandTimeout, or want to return only a subset of records, use the overload that takes by WHERE or ORDER BY clause.
    ''' 
    ''' To return selected fields, or to concatenate tables, use a different overload, or modify the auto-generated code.
    ''' 
    '''   If you need to perform batch updates to the database, use the SqlDataAdapter.Update methods instead.
    ''' </remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Pattern filter on the caller's connection. String values use LIKE and other values use
        ' "=".
        Try
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"
            Dim strWhere As New Collections.Generic.List(Of String)
            Dim aspParam As SqlClient.SqlParameter

            For Each aspParam In aspParams
                If (Not aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' A String value turns this condition into LIKE, so "%" and "_" in the value act
                ' as wildcards. A Long or Date value compares with "=".
                If (TypeOf aspParam.Value Is String) Then
                    strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' The conditions are ANDed. An empty parameter list loads the whole table.
            If (strWhere.Count > 0) Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")

            ' The caller owns scConnection and its lifetime. Fill restores it to the state it had
            ' on entry.
            Using cmdPcsCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdPcsCommand.CommandTimeout = 30
                ' The parameters are attached unchanged, so any wildcard in a string value reaches
                ' the LIKE comparison as written.
                cmdPcsCommand.Parameters.AddRange(aspParams)
                Using daPcsDataAdapter = New SqlClient.SqlDataAdapter(cmdPcsCommand)
                    daPcsDataAdapter.Fill(dsDataSet, "PalletStockDetails")

                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table """ & "PalletStockDetails" & """: " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with data from table 'PalletStockDetails'
    ''' </summary>
    ''' <param name="dsDataSet">DataSet that implements the Tables property. Data adapters automatically create or modify tables, columns, and constraints in a DataSet to match those in the data source if not present. Calling this method creates DataTables based on the column names in a SELECT statement. New tables contain columns for each field returned by the SELECT statement. In addition, a new table is given a unique name of "TableN", where N represent numbers, starting with zero. If two or more columns have the same name, the first instance receive the name "column", and following ones receive the name "ColumnN", by of incrementing integers for N. If a table currently exists within the DataSet with the same name, the table is updated with incoming data using primary key information, if present. Otherwise, incoming data is simply appended to the existing table.
    ''' </param>
    ''' <param name="strOrderBy">SQL ORDER BY clause</param>
    ''' <param name="scConnection">An existing SqlConnection to the PCS database in the specified state.</param>
    ''' <param name="aspParams">One or more SQLParameter objects. You must specify the SQL parameter, its name, and data type.</param>
    ''' <remarks>
    ''' If you specify a table name that appears in the dataset already, the Fill method will refresh the existing data, but will not add duplicate data.
    ''' 
    ''' The SELECT statement is automatically generated by this method, and is completely encapsulated.
    ''' 
    ''' Use this method if the connection to the database has already been created. Use the CommandTimeout is set to 30 seconds. If you need to set a different CommandTimeout, or want to return only a subset of records, use the overload that takes by WHERE or ORDER BY clause.
    ''' 
    ''' To return selected fields, or to concatenate tables, use a different overload, or modify the auto-generated code.
    ''' 
    '''   If you need to perform batch updates to the database, use the SqlDataAdapter.Update methods instead.
    ''' </remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Pattern filter and sort on the caller's connection.
        Try
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"
            Dim strWhere As New Collections.Generic.List(Of String)
            Dim aspParam As SqlClient.SqlParameter

            For Each aspParam In aspParams
                If (Not aspParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Only String values use LIKE. Numbers and dates still require an exact match.
                If (TypeOf aspParam.Value Is String) Then
                    strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    strWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If (strWhere.Count > 0) Then strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            ' The ORDER BY text is validated with the same column-list pattern before it is
            ' concatenated.
            If (Not String.IsNullOrEmpty(strOrderBy)) AndAlso (Not Regex.IsMatch(strOrderBy, SortListPattern)) Then
                Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The caller owns scConnection. A closed connection is opened for the fill and closed
            ' again, and an open one stays open.
            Using cmdPcsCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdPcsCommand.CommandTimeout = 30
                ' The parameters become owned by this command's collection, so a second call needs
                ' new SqlParameter objects.
                cmdPcsCommand.Parameters.AddRange(aspParams)
                Using daPcsDataAdapter = New SqlClient.SqlDataAdapter(cmdPcsCommand)
                    daPcsDataAdapter.Fill(dsDataSet, "PalletStockDetails")

                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table """ & "PalletStockDetails" & """: " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with data from table 'PalletStockDetails'
    ''' </summary>
    ''' <param name="dsDataSet">DataSet that implements the Tables property. Data adapters automatically create or modify tables, columns, and constraints in a DataSet to match those in the data source if not present. Calling this method creates DataTables based on the column names in a SELECT statement. New tables contain columns for each field returned by the SELECT statement. In addition, a new table is given a unique name of "TableN", where N represent numbers, starting with zero. If two or more columns have the same name, the first instance receive the name "column", and following ones receive the name "ColumnN", by of incrementing integers for N. If a table currently exists within the DataSet with the same name, the table is updated with incoming data using primary key information, if present. Otherwise, incoming data is simply appended to the existing table.
    ''' </param>
    ''' <param name="scConnection">An existing SqlConnection to the PCS database in the specified state.</param>
    ''' <param name="lngfldPalletStockID">Key of type Long</param>
    ''' <param name="lngfldTransactionID">Key of type Long</param>
    ''' <param name="dtfldPalletStockDateTime">Key of type Date</param>
    ''' <remarks>
    ''' If you specify a table name that appears in the dataset already, the Fill method will refresh the existing data, but will not add duplicate data.
    ''' 
    ''' The SELECT statement is automatically generated by this method, and is completely encapsulated.
    ''' 
    ''' Use this method if the connection to the database has already been created. Use the CommandTimeout is set to 30 seconds. If you need to set a different CommandTimeout, or want to return only a subset of records, use the overload that takes by WHERE or ORDER BY clause.
    ''' 
    ''' To return selected fields, or to concatenate tables, use a different overload, or modify the auto-generated code.
    ''' 
    '''   If you need to perform batch updates to the database, use the SqlDataAdapter.Update methods instead.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldPalletStockID As Long, ByVal lngfldTransactionID As Long, ByVal dtfldPalletStockDateTime As Date)

        Try
            ' Same composite-key lookup as the overload that opens its own connection, but run on
            ' the caller's connection.
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"
            ' The connection belongs to the caller and stays in the state it had on entry.
            Using cmdPcsCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdPcsCommand.CommandTimeout = 30
                cmdPcsCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                cmdPcsCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                ' The date-time key matches only on exact equality, time part included.
                cmdPcsCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                Using daPcsDataAdapter = New SqlClient.SqlDataAdapter(cmdPcsCommand)
                    daPcsDataAdapter.Fill(dsDataSet, "PalletStockDetails")

                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table """ & "PalletStockDetails" & """: " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with data from table 'PalletStockDetails'
    ''' </summary>
    ''' <param name="dsDataSet">DataSet that implements the Tables property. Data adapters automatically create or modify tables, columns, and constraints in a DataSet to match those in the data source if not present. Calling this method creates DataTables based on the column names in a SELECT statement. New tables contain columns for each field returned by the SELECT statement. In addition, a new table is given a unique name of "TableN", where N represent numbers, starting with zero. If two or more columns have the same name, the first instance receive the name "column", and following ones receive the name "ColumnN", by of incrementing integers for N. If a table currently exists within the DataSet with the same name, the table is updated with incoming data using primary key information, if present. Otherwise, incoming data is simply appended to the existing table.
    ''' </param>
    ''' <param name="strOrderBy">SQL ORDER BY clause</param>
    ''' <param name="scConnection">An existing SqlConnection to the PCS database in the specified state.</param>
    ''' <param name="lngfldPalletStockID">Key of type Long</param>
    ''' <param name="lngfldTransactionID">Key of type Long</param>
    ''' <param name="dtfldPalletStockDateTime">Key of type Date</param>
    ''' <remarks>
    ''' If you specify a table name that appears in the dataset already, the Fill method will refresh the existing data, but will not add duplicate data.
    ''' 
    ''' The SELECT statement is automatically generated by this method, and is completely encapsulated.
    ''' 
    ''' Use this method if the connection to the database has already been created. Use the CommandTimeout is set to 30 seconds. If you need to set a different CommandTimeout, or want to return only a subset of records, use the overload that takes by WHERE or ORDER BY clause.
    ''' 
    ''' To return selected fields, or to concatenate tables, use a different overload, or modify the auto-generated code.
    ''' 
    '''   If you need to perform batch updates to the database, use the SqlDataAdapter.Update methods instead.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldPalletStockID As Long, ByVal lngfldTransactionID As Long, ByVal dtfldPalletStockDateTime As Date)

        Try
            ' The sort text is validated before the key query is built. Only column names,
            ' each with an optional ASC or DESC, pass.
            If (Not String.IsNullOrEmpty(strOrderBy)) AndAlso (Not Regex.IsMatch(strOrderBy, SortListPattern)) Then
                Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' Only the validated ORDER BY text is concatenated. The three key values travel as
            ' parameters.
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime ORDER BY " & OrderByTerm(strOrderBy)
            ' The command runs on the caller's connection. It is not opened or closed explicitly,
            ' so the adapter's open-and-restore behaviour applies.
            Using cmdPcsCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdPcsCommand.CommandTimeout = 30
                cmdPcsCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                cmdPcsCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                ' The date-time key must equal the stored value exactly, time part included.
                cmdPcsCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                Using daPcsDataAdapter = New SqlClient.SqlDataAdapter(cmdPcsCommand)
                    daPcsDataAdapter.Fill(dsDataSet, "PalletStockDetails")

                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table """ & "PalletStockDetails" & """: " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with data from table 'PalletStockDetails'
    ''' </summary>
    ''' <param name="dsDataSet">DataSet that implements the Tables property. Data adapters automatically create or modify tables, columns, and constraints in a DataSet to match those in the data source if not present. Calling this method creates DataTables based on the column names in a SELECT statement. New tables contain columns for each field returned by the SELECT statement. In addition, a new table is given a unique name of "TableN", where N represent numbers, starting with zero. If two or more columns have the same name, the first instance receive the name "column", and following ones receive the name "ColumnN", by of incrementing integers for N. If a table currently exists within the DataSet with the same name, the table is updated with incoming data using primary key information, if present. Otherwise, incoming data is simply appended to the existing table.
    ''' </param>
    ''' <param name="scConnection">An existing SqlConnection to the PCS database in the specified state.</param>
    ''' <param name="stTransaction">Existing transaction in progress. (If the select command does not belong to a transaction in progress, set this parameter to Nothing.)</param>
    ''' <remarks>
    ''' If you specify a table name that appears in the dataset already, the Fill method will refresh the existing data, but will not add duplicate data.
    ''' 
    ''' The SELECT statement is automatically generated by this method, and is completely encapsulated.
    ''' 
    ''' Use this method if the select command belongs to a transaction in progress. Use the CommandTimeout is set to 30 seconds. If you need to set a different CommandTimeout, or want to return only a subset of records, use the overload that takes by WHERE or ORDER BY clause.
    ''' 
    ''' To return selected fields, or to concatenate tables, use a different overload, or modify the auto-generated code.
    ''' 
    '''   If you need to perform batch updates to the database, use the SqlDataAdapter.Update methods instead.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        ' Loads the whole table inside the caller's transaction, on the caller's connection, which
        ' must be the connection that transaction belongs to.
        Try
            Dim strSQL As String = "SELECT [fldPalletStockID], [fldTransactionID], [fldPalletStockDetailsCartonSold], [fldPalletStockDateTime] FROM [PalletStockDetails]"
            ' The transaction is bound to the command because SqlCommand refuses to run on a
            ' connection that has a pending local transaction unless its Transaction property
            ' names that transaction. Passing Nothing is accepted only when no transaction is
            ' pending on scConnection.
            Using cmdPcsCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdPcsCommand.CommandTimeout = 30
                Using daPcsDataAdapter = New SqlClient.SqlDataAdapter(cmdPcsCommand)
                    ' The rows are read inside the caller's transaction and go into the same
                    ' "PalletStockDetails" DataTable as every other overload.
                    daPcsDataAdapter.Fill(dsDataSet, "PalletStockDetails")

                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbPalletStockDetails.Fill: Error retrieving data from table """ & "PalletStockDetails" & """: " & Ex.Message, Ex)

        End Try

    End Sub


#End Region

End Class
