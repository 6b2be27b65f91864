Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductRetail

#Region " Data Retrieval Methods "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Retrieves a typed data set of ProductRetail records.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Already-opened SqlConnection.</param>
    ''' <param name="aspParams">Optional array of search filters.  Used to build a
    '''   WHERE condition with multiple search filters.  Example:
    ''' <code>
    '''   Dim dsProductRetail as clsDsProductRetail = clsDbProductRetail.GetRecord( _
    '''     scConnection, _
    '''     New SqlParameter("@fldProductRetailCompanyID", lngfldProductRetailCompanyID), _
    '''     New SqlParameter("@fldProductRetailLevel", strfldProductRetailLevel))
    ''' </code>
    ''' </param>
    ''' 
    ''' <returns>
    '''   A clsDsProductRetail containing the record, if found.
    ''' </returns>
    ''' 
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetRecord( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsDsProductRetail
        ' Takes no transaction. If the connection has a pending local transaction, SqlClient
        ' refuses to run this command; the overloads that take stTransaction are needed then.
        Try

            ' Build SQL with appropriate filters.

            Dim strSQL As String

            Dim asFilters As New List(Of String)
            ' The column list is fixed and matches the typed table. Fill maps the columns by name.
            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

            ' With no parameters the loop adds nothing and the query returns every row. Filters
            ' are joined with AND in the order the parameters were passed.
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' The name check runs before any SQL is sent. The exception thrown here is caught
                ' by the general catch below and wrapped again, so callers see it as the
                ' InnerException of a retrieval error.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. Parameter: " & _
                      spParam.ParameterName)

                ' The parameter name doubles as the column name. "@fldProductRetailLevel" yields
                ' "[fldProductRetailLevel] = @fldProductRetailLevel", so every name must match a
                ' column of ProductRetail or the server rejects the query. Trim strips '@' from
                ' both ends of the name.
                asFilters.Add("[" & spParam.ParameterName.Trim(New [Char]() {CChar("@")}) & "] = " & spParam.ParameterName)

            Next

            ' WHERE.
            If asFilters.Count > 0 Then strSQL &= " WHERE " & Join(asFilters.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' In seconds. A query that runs longer fails with a SqlException, which the catch
                ' below wraps.
                scCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects join this command's collection. An
                ' SqlParameter can belong to only one collection at a time, so the same objects
                ' cannot be added to another command afterwards.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Created before Fill so the typed data set receives the rows. If Fill throws,
                    ' the catch rethrows and this value is never returned.
                    GetRecord = New clsDsProductRetail
                    ' The table name must match the typed data set's table, so that Fill loads
                    ' into that table rather than adding a new untyped one.
                    sdaAdapter.Fill(GetRecord, "ProductRetail")
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            ' Rethrown unchanged, so an aborting thread is not reported as a data error and the
            ' exception keeps its own type.
            Throw

        Catch eExcept As Exception
            ' Every other failure is wrapped, with the original kept as InnerException. This
            ' includes the name check above, a timeout, an unknown column or a closed connection.
            Throw New ApplicationException( _
              "clsDbProductRetail.GetRecord: Error retrieving data from table ""ProductRetail"": " & _
              eExcept.Message, eExcept)
        End Try
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Retrieves a typed data set of ProductRetail records.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Already-opened SqlConnection.</param>
    ''' <param name="aspParams">Optional array of search filters.  Used to build a
    '''   WHERE condition with multiple search filters.  Example:
    ''' <code>
    '''   Dim dsProductRetail as clsDsProductRetail = clsDbProductRetail.GetRecordLike( _
    '''     scConnection, _
    '''     New SqlParameter("@fldProductRetailCompanyID", lngfldProductRetailCompanyID), _
    '''     New SqlParameter("@fldProductRetailLevel", strfldProductRetailLevel))
    ''' </code>
    ''' </param>
    ''' 
    ''' <returns>
    '''   A clsDsProductRetail containing the record, if found.
    ''' </returns>
    ''' 
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetRecordLike( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsDsProductRetail
        ' Same as GetRecord except that string-valued parameters become LIKE tests. The type of
        ' Value decides the operator, not the column type, so a number passed as a string is also
        ' compared with LIKE.
        Try

            ' Build SQL with appropriate filters.

            Dim strSQL As String

            Dim asFilters As New List(Of String)
            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

            ' Filters are joined with AND in the order given. With no parameters every row is
            ' returned.
            For Each spParam As SqlClient.SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. Parameter: " & _
                      spParam.ParameterName)

                ' If value is a string, use LIKE instead of equality to allow
                ' searching using wildcards.

                If TypeOf spParam.Value Is String Then
                    ' Any string value is matched with LIKE, so '%', '_' and '[' inside it act as
                    ' wildcards. For example, "A%" matches every level starting with A. To match
                    ' one of those characters literally, the caller must bracket it, as in "[%]".
                    ' A string with no wildcard behaves like an equality test.
                    asFilters.Add("[" & spParam.ParameterName.Trim(New [Char]() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, including DBNull, use equality. With SQL Server's default
                    ' ANSI_NULLS setting, a comparison with NULL matches no row.
                    asFilters.Add("[" & spParam.ParameterName.Trim(New [Char]() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' WHERE.
            If asFilters.Count > 0 Then strSQL &= " WHERE " & Join(asFilters.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects become owned by this command's collection and
                ' cannot be added to another command later.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecordLike = New clsDsProductRetail
                    ' Fills the typed table named "ProductRetail". Any other name would create a
                    ' separate untyped table in the data set.
                    sdaAdapter.Fill(GetRecordLike, "ProductRetail")
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
              "clsDbProductRetail.GetRecord: Error retrieving data from table ""ProductRetail"": " & _
              eExcept.Message, eExcept)
        End Try
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Retrieves a data row object for ProductRetail.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Already-opened SqlConnection.</param>
    ''' <param name="stTransaction">Transaction under which command will be executed.
    '''   May be Nothing to not execute under a transaction.</param>
    '''  
    ''' <returns>
    '''   A clsDrProductRetail if found.  Nothing if not.
    ''' </returns>
    ''' 
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataRow( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction _
    ) As clsDrProductRetail

        ' Loads the whole table and keeps only its first row. With no ORDER BY, which row comes
        ' first is up to the server. An empty table returns Nothing.
        Try

            ' Define default value.
            GetDataRow = Nothing

            ' Declare local variables.
            Dim strSQL As String

            ' Build SQL.
            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

            ' Create the SqlCommand object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Get records.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dt As New clsDtProductRetail
                        sdaAdapter.Fill(dt)
                        ' The returned row still belongs to dt. Its Table property leads back to
                        ' the full result even after End Using.
                        If dt.Rows.Count > 0 Then GetDataRow = CType(dt.Rows(0), clsDrProductRetail)
                    End Using
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
              "clsDbProductRetail.GetDataRow: Error retrieving data from table ""ProductRetail"": " & _
              eExcept.Message, eExcept)
        End Try
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Retrieves a data row object for ProductRetail.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Already-opened SqlConnection.</param>
    ''' <param name="stTransaction">Transaction under which command will be executed.
    '''   May be Nothing to not execute under a transaction.</param>
    ''' <param name="aspParams">Array of search filters.  Used to build a WHERE condition 
    '''   with multiple search filters.</param>
    '''  
    ''' <returns>
    '''   A clsDrProductRetail if found.  Nothing if not.
    ''' </returns>
    ''' 
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataRow( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
    As clsDrProductRetail

        ' Only the first matching row is returned, with no defined order when several rows match.
        ' Nothing is returned when no row matches. With no parameters this behaves like the
        ' unfiltered overload.
        Try

            ' Define default value.
            GetDataRow = Nothing

            ' Declare local variables.
            Dim strSQL As String
            Dim asFilters As List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' Build SQL with appropriate filters.
            asFilters = New List(Of String)
            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"
            ' With no parameters no WHERE clause is added. The first row of the whole table is
            ' then returned.
            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. Parameter: " & _
                      spParam.ParameterName)

                ' The parameter name is also the column name, as in GetRecord, so names that match
                ' no column make the server reject the query.
                asFilters.Add("[" & spParam.ParameterName.Trim(New [Char]() {CChar("@")}) & "] = " & spParam.ParameterName)

            Next

            ' WHERE
            If asFilters.Count > 0 Then strSQL &= " WHERE " & Join(asFilters.ToArray, " AND ")

            ' Create the SqlCommand object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                ' Get records.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dt As New clsDtProductRetail
                        sdaAdapter.Fill(dt)
                        ' Extra matching rows are loaded but discarded. Only row 0 is handed back.
                        If dt.Rows.Count > 0 Then GetDataRow = CType(dt.Rows(0), clsDrProductRetail)
                    End Using
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
              "clsDbProductRetail.GetDataRow: Error retrieving data from table ""ProductRetail"": " & _
              eExcept.Message, eExcept)
        End Try
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Retrieves a data row object for ProductRetail.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Already-opened SqlConnection.</param>
    ''' <param name="stTransaction">Transaction under which command will be executed.
    '''   May be Nothing to not execute under a transaction.</param>
    ''' <param name="aspParams">Array of search filters.  Used to build a WHERE condition 
    '''   with multiple search filters.</param>
    '''  
    ''' <returns>
    '''   A clsDrProductRetail if found.  Nothing if not.
    ''' </returns>
    ''' 
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataRowLike( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
    As clsDrProductRetail

        ' Same as GetDataRow with parameters, except that string values are matched with LIKE, so
        ' a pattern such as "A%" returns just one of possibly many matching rows.
        Try

            ' Define default value.
            GetDataRowLike = Nothing

            ' Declare local variables.
            Dim strSQL As String
            Dim asFilters As List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' Build SQL with appropriate filters.
            asFilters = New List(Of String)
            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"
            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. Parameter: " & _
                      spParam.ParameterName)

                ' If value is a string, use LIKE instead of equality to allow
                ' searching using wildcards.

                If TypeOf spParam.Value Is String Then
                    ' String values use LIKE, so wildcard characters in them are honoured and must
                    ' be bracketed to match literally.
                    asFilters.Add("[" & spParam.ParameterName.Trim(New [Char]() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values use equality. A DBNull value therefore matches no row.
                    asFilters.Add("[" & spParam.ParameterName.Trim(New [Char]() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' WHERE
            If asFilters.Count > 0 Then strSQL &= " WHERE " & Join(asFilters.ToArray, " AND ")

            ' Create the SqlCommand object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                ' Get records.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dt As New clsDtProductRetail
                        sdaAdapter.Fill(dt)
                        ' Only the first row of possibly many matches is returned. Which one it is
                        ' depends on the server, since there is no ORDER BY.
                        If dt.Rows.Count > 0 Then GetDataRowLike = CType(dt.Rows(0), clsDrProductRetail)
                    End Using
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
              "clsDbProductRetail.GetDataRow: Error retrieving data from table ""ProductRetail"": " & _
              eExcept.Message, eExcept)
        End Try
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Retrieves a data row object for ProductRetail.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Already-opened SqlConnection.</param>
    ''' <param name="stTransaction">Transaction under which command will be executed.
    '''   May be Nothing to not execute under a transaction.</param>
    ''' <param name="lngfldProductRetailCompanyID">Key field.</param>
    '''  
    ''' <returns>
    '''   A clsDrProductRetail if found.  Nothing if not.
    ''' </returns>
    ''' 
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataRow( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal lngfldProductRetailCompanyID As Long _
    ) As clsDrProductRetail

        ' The ID is bound as a parameter, and AddWithValue with a Long sends it as bigint. If more
        ' than one row has the company ID, only the first is returned. Nothing is returned if no
        ' row has it.
        Try

            ' Define default value.
            GetDataRow = Nothing

            ' Declare local variables.
            Dim strSQL As String

            ' Build SQL with appropriate filters.
            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the SqlCommand object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Add parameters.

                scCommand.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Get records.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dt As New clsDtProductRetail
                        sdaAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then GetDataRow = CType(dt.Rows(0), clsDrProductRetail)
                    End Using
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
              "clsDbProductRetail.GetDataRow: Error retrieving data from table ""ProductRetail"": " & _
              eExcept.Message, eExcept)
        End Try
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Retrieves a typed data table of ProductRetail records.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Already-opened SqlConnection.</param>
    ''' <param name="stTransaction">Transaction under which command will be executed.
    '''   May be Nothing to not execute under a transaction.</param>
    '''  
    ''' <returns>
    '''   A clsDtProductRetail containing the record, if found.
    ''' </returns>
    ''' 
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataTable( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction _
    ) As clsDtProductRetail
        ' Returns every row, unsorted. An empty table gives an empty clsDtProductRetail, not
        ' Nothing.
        Try

            ' Declare local variables.
            Dim strSQL As String

            ' Build SQL.
            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

            ' Create the SqlCommand object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Get records.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtProductRetail
                    ' Rows are loaded straight into the typed table. Its columns are matched to
                    ' the SELECT list by name.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
              "clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & _
              eExcept.Message, eExcept)
        End Try
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Retrieves a typed data table of ProductRetail records.
    ''' </summary>
    '''
    ''' <param name="strOrderBy">Sort order for results.</param>
    ''' <param name="scConnection">Already-opened SqlConnection.</param>
    ''' <param name="stTransaction">Transaction under which command will be executed.
    '''   May be Nothing to not execute under a transaction.</param>
    '''  
    ''' <returns>
    '''   A clsDtProductRetail containing the record, if found.
    ''' </returns>
    ''' 
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction _
    ) As clsDtProductRetail
        ' strOrderBy is appended to the SQL text as it stands, so it is checked before the
        ' statement is built. The pattern admits only column names, each with an optional
        ' ASC or DESC, e.g. "[fldProductRetailLevel] DESC, [ProductRetailGroup]".
        Try

            ' Declare local variables.
            Dim strSQL As String

            ' Allow only column names, brackets, commas and sort keywords in the sort order.
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' Build SQL.
            ' ORDER BY
            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail] ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the SqlCommand object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Get records.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtProductRetail
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
              "clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & _
              eExcept.Message, eExcept)
        End Try
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Retrieves a typed data table of ProductRetail records filtered using
    '''   named parameters to specify the WHERE clause.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Already-opened SqlConnection.</param>
    ''' <param name="stTransaction">Transaction under which command will be executed.
    '''   May be Nothing to not execute under a transaction.</param>
    ''' <param name="aspParams">Array of SqlParameters to be combined using equality 
    '''   operators and the AND operator.</param>
    ''' 
    ''' <returns>
    '''   A clsDtProductRetail containing the record, if found.
    ''' </returns>
    ''' 
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataTable( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsDtProductRetail
        ' Returns all rows that pass every equality filter. No match gives an empty table, not
        ' Nothing.
        Try

            ' Declare local variables.
            Dim strSQL As String
            Dim asFilters As List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' Build SQL with appropriate filters.
            asFilters = New List(Of String)
            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"
            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. Parameter: " & _
                      spParam.ParameterName)

                ' "@fldProductRetailCompanyID" produces "[fldProductRetailCompanyID] =
                ' @fldProductRetailCompanyID".
                asFilters.Add("[" & spParam.ParameterName.Trim(New [Char]() {CChar("@")}) & "] = " & spParam.ParameterName)

            Next

            ' WHERE
            If asFilters.Count > 0 Then strSQL &= " WHERE " & Join(asFilters.ToArray, " AND ")

            ' Create the SqlCommand object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                ' Get records.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtProductRetail
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
              "clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & _
              eExcept.Message, eExcept)
        End Try
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Retrieves a typed data table of ProductRetail records filtered using
    '''   named parameters to specify the WHERE clause.
    ''' </summary>
    '''
    ''' <param name="strOrderBy">Sort order for results.</param>
    ''' <param name="scConnection">Already-opened SqlConnection.</param>
    ''' <param name="stTransaction">Transaction under which command will be executed.
    '''   May be Nothing to not execute under a transaction.</param>
    ''' <param name="aspParams">Array of SqlParameters to be combined using equality 
    '''   operators and the AND operator.</param>
    ''' 
    ''' <returns>
    '''   A clsDtProductRetail containing the record, if found.
    ''' </returns>
    ''' 
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsDtProductRetail
        ' The sort check runs after the WHERE text is built and just before ORDER BY is appended,
        ' because ORDER BY must follow WHERE in the statement. The same pattern and the same
        ' empty-value behaviour apply as in the unfiltered GetDataTableSort.
        Try

            ' Declare local variables.
            Dim strSQL As String
            Dim asFilters As List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' Build SQL with appropriate filters.
            asFilters = New List(Of String)
            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"
            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. Parameter: " & _
                      spParam.ParameterName)

                asFilters.Add("[" & spParam.ParameterName.Trim(New [Char]() {CChar("@")}) & "] = " & spParam.ParameterName)

            Next

            ' WHERE
            If asFilters.Count > 0 Then strSQL &= " WHERE " & Join(asFilters.ToArray, " AND ")

            ' Allow only column names, brackets, commas and sort keywords in the sort order.
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' ORDER BY
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the SqlCommand object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                ' Get records.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtProductRetail
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
              "clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & _
              eExcept.Message, eExcept)
        End Try
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Retrieves a typed data table of ProductRetail records filtered using
    '''   named parameters to specify the WHERE clause.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Already-opened SqlConnection.</param>
    ''' <param name="stTransaction">Transaction under which command will be executed.
    '''   May be Nothing to not execute under a transaction.</param>
    ''' <param name="aspParams">Array of SqlParameters to be combined using LIKE for 
    '''   string values, equality otherwise, and the AND operator.</param>
    ''' 
    ''' <returns>
    '''   A clsDtProductRetail containing the record, if found.
    ''' </returns>
    ''' 
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataTableLike( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsDtProductRetail
        ' Returns all rows that pass every filter, with LIKE for string values and equality
        ' otherwise. No match gives an empty table.
        Try

            ' Declare local variables.
            Dim strSQL As String
            Dim asFilters As List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' Build SQL with appropriate filters.
            asFilters = New List(Of String)
            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"
            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. Parameter: " & _
                      spParam.ParameterName)

                ' If value is a string, use LIKE instead of equality to allow
                ' searching using wildcards.

                If TypeOf spParam.Value Is String Then
                    ' '%', '_' and '[' in the value act as wildcards. For example, "%5" matches
                    ' any value ending in 5.
                    asFilters.Add("[" & spParam.ParameterName.Trim(New [Char]() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    asFilters.Add("[" & spParam.ParameterName.Trim(New [Char]() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' WHERE
            If asFilters.Count > 0 Then strSQL &= " WHERE " & Join(asFilters.ToArray, " AND ")

            ' Create the SqlCommand object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                ' Get records.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDtProductRetail
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
              "clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & _
              eExcept.Message, eExcept)
        End Try
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Retrieves a typed data table of ProductRetail records filtered using
    '''   named parameters to specify the WHERE clause.
    ''' </summary>
    ''' 
    ''' <param name="strOrderBy">Sort order for results.</param>
    ''' <param name="scConnection">Already-opened SqlConnection.</param>
    ''' <param name="stTransaction">Transaction under which command will be executed.
    '''   May be Nothing to not execute under a transaction.</param>
    ''' <param name="aspParams">Array of SqlParameters to be combined using LIKE for 
    '''   string values, equality otherwise, and the AND operator.</param>
    ''' 
    ''' <returns>
    '''   A clsDtProductRetail containing the record, if found.
    ''' </returns>
    ''' 
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataTableLikeSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsDtProductRetail
        ' Combines the LIKE filtering of GetDataTableLike with the sort check of GetDataTableSort.
        ' The WHERE text is completed first and ORDER BY is appended last.
        Try

            ' Declare local variables.
            Dim strSQL As String
            Dim asFilters As List(Of String)
            Dim spParam As SqlClient.SqlParameter

            ' Build SQL with appropriate filters.
            asFilters = New List(Of String)
            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"
            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. Parameter: " & _
                      spParam.ParameterName)

                ' If value is a string, use LIKE instead of equality to allow
                ' searching using wildcards.

                If TypeOf spParam.Value Is String Then
                    ' Wildcards in string values are honoured here as in GetDataTableLike.
                    asFilters.Add("[" & spParam.ParameterName.Trim(New [Char]() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    asFilters.Add("[" & spParam.ParameterName.Trim(New [Char]() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' WHERE
            If asFilters.Count > 0 Then strSQL &= " WHERE " & Join(asFilters.ToArray, " AND ")

            ' Allow only column names, brackets, commas and sort keywords in the sort order.
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' ORDER BY
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the SqlCommand object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                ' Get records.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsDtProductRetail
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
              "clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & _
              eExcept.Message, eExcept)
        End Try
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Retrieves a typed data table of ProductRetail records.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Already-opened SqlConnection.</param>
    ''' <param name="stTransaction">Transaction under which command will be executed.
    '''   May be Nothing to not execute under a transaction.</param>
    ''' <param name="lngfldProductRetailCompanyID">Key field.</param>
    ''' 
    ''' <returns>
    '''   A clsDtProductRetail containing the record, if found.
    ''' </returns>
    ''' 
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataTable( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal lngfldProductRetailCompanyID As Long _
    ) As clsDtProductRetail
        ' Returns every row with the given company ID, so several rows may come back. No match
        ' gives an empty table, not Nothing.
        Try

            ' Declare local variables.
            Dim strSQL As String

            ' Build SQL with appropriate filters.
            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Create the SqlCommand object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Add parameters.

                scCommand.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Get records.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtProductRetail
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
              "clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & _
              eExcept.Message, eExcept)
        End Try
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Retrieves a typed data table of ProductRetail records.
    ''' </summary>
    ''' 
    ''' <param name="strOrderBy">Sort order for results.</param>
    ''' <param name="scConnection">Already-opened SqlConnection.</param>
    ''' <param name="stTransaction">Transaction under which command will be executed.
    '''   May be Nothing to not execute under a transaction.</param>
    ''' <param name="lngfldProductRetailCompanyID">Key field.</param>
    ''' 
    ''' <returns>
    '''   A clsDtProductRetail containing the record, if found.
    ''' </returns>
    ''' 
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal lngfldProductRetailCompanyID As Long _
    ) As clsDtProductRetail
        ' The sort order is checked before being appended after the fixed WHERE clause.
        Try

            ' Declare local variables.
            Dim strSQL As String

            ' Allow only column names, brackets, commas and sort keywords in the sort order.
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' Build SQL with appropriate filters.
            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail] WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the SqlCommand object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Add parameters.

                scCommand.Parameters.AddWithValue("@fldProductRetailCompanyID", lngfldProductRetailCompanyID)

                ' Get records.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtProductRetail
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
              "clsDbProductRetail.GetDataTable: Error retrieving data from table ""ProductRetail"": " & _
              eExcept.Message, eExcept)
        End Try
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Retrieves a typed data set of ProductRetail records.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">Already-opened SqlConnection.</param>
    ''' <param name="stTransaction">Transaction under which command will be executed.
    '''   May be Nothing to not execute under a transaction.</param>
    ''' 
    ''' <returns>
    '''   A clsDsProductRetail containing the record, if found.
    ''' </returns>
    ''' 
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataSet( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction _
    ) As clsDsProductRetail
        ' Returns every row, unsorted, inside the typed data set's "ProductRetail" table.
        Try

            ' Declare local variables.
            Dim strSQL As String

            ' Build SQL.
            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail]"

            ' Create the SqlCommand object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Get records.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsProductRetail
                    ' The name "ProductRetail" routes the rows into the typed table rather than a
                    ' new one.
                    sdaAdapter.Fill(GetDataSet, "ProductRetail")
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
              "clsDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & _
              eExcept.Message, eExcept)
        End Try
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Retrieves a typed data set of ProductRetail records.
    ''' </summary>
    '''
    ''' <param name="strOrderBy">Sort order for results.</param>
    ''' <param name="scConnection">Already-opened SqlConnection.</param>
    ''' <param name="stTransaction">Transaction under which command will be executed.
    '''   May be Nothing to not execute under a transaction.</param>
    ''' 
    ''' <returns>
    '''   A clsDsProductRetail containing the record, if found.
    ''' </returns>
    ''' 
    ''' --------------------------------------------------------------------------------
    Friend Overloads Shared Function GetDataSetSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction _
    ) As clsDsProductRetail
        ' The sort order is checked before it is appended.
        Try

            ' Declare local variables.
            Dim strSQL As String

            ' Allow only column names, brackets, commas and sort keywords in the sort order.
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' Build SQL.
            ' ORDER BY
            strSQL = "SELECT [fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup] FROM [ProductRetail] ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the SqlCommand object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Get records.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsProductRetail
                    ' Rows land in the typed "ProductRetail" table in the requested order.
                    sdaAdapter.Fill(GetDataSetSort, "ProductRetail")
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw

        Catch eExcept As Exception
            Throw New ApplicationException( _
              "clsDbProductRetail.GetDataSet: Error retrieving data from table ""ProductRetail"": " & _
              eExcept.Message, eExcept)
        End Try
    End Function

#End Region

End Class
