Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesPayments

    '''<summary>
    '''Retrieves data from the SalesPayments table.
    ''' </summary>
    ''' <returns>Returns a clsDsSalesPayments dataset, filled with data </returns>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesPayments

        '-- Initialise variables.
        Dim dsDataSet As clsDsSalesPayments
        Dim spParam As SqlParameter
        Dim strSQL As String
        Dim lstWhere As List(Of String)

        ' strOrderBy is appended verbatim after ORDER BY. It must therefore be a non-empty column
        ' list such as "[fldPaymentID] DESC".
        Try

            '-- Create list of WHERE clauses.
            lstWhere = New List(Of String)

            '-- Generate SQL query.
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            '-- Add parameters.
            For Each spParam In aspParams
                '-- Check parameter name.
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' The name without its '@' also serves as the column name. "@fldSaleID"
                    ' becomes "[fldSaleID] LIKE @fldSaleID" or "[fldSaleID] = @fldSaleID", so
                    ' every name must match a SalesPayments column exactly. This exception is
                    ' raised inside the Try, so the general handler below wraps it a second time.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                '-- Check if the parameter value is a string. If so, we'll use a LIKE clause rather than
                '-- an = clause when adding this parameter to the WHERE clause.
                If TypeOf spParam.Value Is String Then
                    ' A String value is compared with LIKE, which makes % and _ inside it
                    ' wildcards: "12%" matches any value starting with 12. Every other type,
                    ' DBNull included, gets an = test. Under the default ANSI_NULLS setting, "=
                    ' NULL" matches no rows.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lstWhere.Count > 0 Then
                ' Conditions are only ever joined with AND. With no parameters the WHERE clause is
                ' left off and every row of the table is returned.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            '-- Add the ORDER BY clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            '-- Retrieve data from the database.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' A SqlParameter can belong to only one SqlParameterCollection, and these stay
                ' attached to the command after it is disposed. Callers must build new
                ' SqlParameter objects for each call, because passing the same ones again throws.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    dsDataSet = New clsDsSalesPayments
                    ' If scConnection is closed, Fill opens it and closes it again. If it is
                    ' already open, it is left open for the caller. stTransaction must be the
                    ' transaction pending on scConnection, if there is one. SqlClient refuses to
                    ' run a command on such a connection without it.
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' This is caught ahead of the general handler so that a thread abort propagates
            ' unwrapped instead of being turned into an ApplicationException.
            Throw

        Catch ex As Exception
            ' Every other failure reaches the caller as ApplicationException with the original as
            ' InnerException. This includes a bad parameter name, a SQL error and the 30-second
            ' timeout. Nothing is returned in that case.
            Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

        '-- Pass back the dataset
        Return dsDataSet

    End Function


    '''<summary>
    '''Retrieves data from the SalesPayments table.
    ''' </summary>
    ''' <returns>Returns a clsDsSalesPayments dataset, filled with data </returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal lngfldSaleID As Long, _
            ByVal lngfldPaymentID As Long) As clsDsSalesPayments

        '-- Initialise variables.
        Dim dsDataSet As clsDsSalesPayments
        Dim strSQL As String

        ' The caller's connection and transaction are used as given, and both keys must match. The
        ' result is always a new dataset, and it holds zero rows when no payment exists for that
        ' sale and payment pair.
        Try

            '-- Generate SQL query.
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] " & _
                     "WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

            '-- Retrieve data from the database.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the argument, so both keys are sent as
                ' bigint.
                cmdToExecute.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                cmdToExecute.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    dsDataSet = New clsDsSalesPayments
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

        '-- Pass back the dataset
        Return dsDataSet

    End Function


    '''<summary>
    '''Retrieves data from the SalesPayments table.
    ''' </summary>
    ''' <returns>Returns a clsDsSalesPayments dataset, filled with data </returns>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal lngfldSaleID As Long, _
            ByVal lngfldPaymentID As Long) As clsDsSalesPayments

        '-- Initialise variables.
        Dim dsDataSet As clsDsSalesPayments
        Dim strSQL As String

        ' This runs the same query as GetDataSet. When no record matches, the returned dataset is
        ' empty rather than Nothing, so callers must check the row count before reading a row.
        Try

            '-- Generate SQL query.
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] " & _
                     "WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

            '-- Retrieve data from the database.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                cmdToExecute.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    dsDataSet = New clsDsSalesPayments
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetRecord: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

        '-- Pass back the dataset
        Return dsDataSet

    End Function


    '''<summary>
    '''Retrieves data from the SalesPayments table.
    ''' </summary>
    ''' <returns>Returns a clsDsSalesPayments dataset, filled with data </returns>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsSalesPayments

        '-- Initialise variables.
        Dim dsDataSet As clsDsSalesPayments
        Dim spParam As SqlParameter
        Dim strSQL As String
        Dim lstWhere As List(Of String)

        ' Unlike GetRecordLike, every parameter here is compared with =, so String values match
        ' literally and % or _ carry no wildcard meaning.
        Try

            '-- Create list of WHERE clauses.
            lstWhere = New List(Of String)

            '-- Generate SQL query.
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            '-- Add parameters.
            For Each spParam In aspParams
                '-- Check parameter name.
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' The name without its '@' is also used as the column name, so it must match a
                    ' SalesPayments column.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                '-- Add column name to list of WHERE clauses.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            ' With no parameters, the whole table is returned rather than a single record.
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            '-- Retrieve data from the database.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' These parameters stay attached to the command, so the same SqlParameter objects
                ' cannot be passed to another call.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    dsDataSet = New clsDsSalesPayments
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetRecord: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

        '-- Pass back the dataset
        Return dsDataSet

    End Function


    '''<summary>
    '''Retrieves data from the SalesPayments table.
    ''' </summary>
    ''' <returns>Returns a clsDsSalesPayments dataset, filled with data </returns>
    Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) _
            As clsDsSalesPayments

        '-- Initialise variables.
        Dim dsDataSet As clsDsSalesPayments
        Dim spParam As SqlParameter
        Dim strSQL As String
        Dim lstWhere As List(Of String)

        ' This is GetRecord with LIKE for String values. A string with no wildcards still narrows
        ' to equal values, but one containing % can return many rows.
        Try

            '-- Create list of WHERE clauses.
            lstWhere = New List(Of String)

            '-- Generate SQL query.
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            '-- Add parameters.
            For Each spParam In aspParams
                '-- Check parameter name.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                '-- Check if the parameter value is a string. If so, we'll use a LIKE clause rather than
                '-- an = clause when adding this parameter to the WHERE clause.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            '-- Retrieve data from the database.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' New SqlParameter objects are needed for each call, since a parameter cannot join
                ' a second collection.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    dsDataSet = New clsDsSalesPayments
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetRecord: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

        '-- Pass back the dataset
        Return dsDataSet

    End Function


    '''<summary>
    '''Retrieves data from the SalesPayments table.
    ''' </summary>
    ''' <returns>Returns a DataSet, filled with data in the SalesPayments table.</returns>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet)

        '-- Initialise variables.
        Dim strSQL As String

        ' Rows are added to the caller's DataSet under the table name SalesPayments, and that
        ' table is created if it is absent. Existing rows are not cleared first. Rows whose
        ' primary key matches an existing row update it instead of being duplicated.
        Try

            '-- Generate SQL query.
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            '-- Retrieve data from the database.
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                ' This method owns the connection. Using closes and disposes it on the failure
                ' path too, so the Close below covers only the success path.
                sqlConn.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, sqlConn)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "SalesPayments")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    '''<summary>
    '''Retrieves data from the SalesPayments table.
    ''' </summary>
    ''' <returns>Returns a DataSet, filled with data in the SalesPayments table.</returns>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        '-- Initialise variables.
        Dim strSQL As String

        ' strOrderBy is appended verbatim. An empty value leaves the rows unsorted. A malformed
        ' value makes the query fail, and the failure is reported as ApplicationException.
        Try

            '-- Generate SQL query.
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] ORDER BY " & OrderByTerm(strOrderBy)

            '-- Retrieve data from the database.
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, sqlConn)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "SalesPayments")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    '''<summary>
    '''Retrieves data from the SalesPayments table.
    ''' </summary>
    ''' <param name="aspParams">Parameter value(s) for where condition (passed as an array)</param>
    ''' <returns>Returns a DataSet, filled with the data selected.</returns>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        '-- Initialise variables.
        Dim aryWhere As List(Of String)
        Dim spParam As SqlParameter
        Dim strSQL As String

        ' Every parameter is compared with =, whatever its value's type. With no parameters, the
        ' whole table is appended to the caller's DataSet.
        Try

            '-- Create list of WHERE clauses.
            aryWhere = New List(Of String)

            '-- Generate SQL query.
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            ' Add parameters.
            For Each spParam In aspParams
                '-- Check parameter name.
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' The name without its '@' becomes the column name, so "@fldPaymentID" filters
                    ' on [fldPaymentID].
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                '-- Add column name to list of WHERE clauses.
                aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If aryWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            '-- Retrieve data from the database.
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, sqlConn)
                    cmdToExecute.CommandTimeout = 30
                    ' A SqlParameter can belong to only one collection, so callers must supply new
                    ' parameter objects on every call.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "SalesPayments")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    '''<summary>
    '''Retrieves data from the SalesPayments table.
    ''' </summary>
    ''' <param name="aspParams">Parameter value(s) for where condition (passed as an array)</param>
    ''' <returns>Returns a DataSet, filled with the data selected.</returns>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter)

        '-- Initialise variables.
        Dim aryWhere As List(Of String)
        Dim spParam As SqlParameter
        Dim strSQL As String

        ' The WHERE clause is built before ORDER BY is appended, and that order is required by SQL
        ' syntax. Each parameter becomes an AND-ed = condition.
        Try

            '-- Create list of WHERE clauses.
            aryWhere = New List(Of String)

            '-- Generate SQL query.
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            ' Add parameters.
            For Each spParam In aspParams
                '-- Check parameter name.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                '-- Add column name to list of WHERE clauses.
                aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If aryWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            '-- Add the ORDER BY clause.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            '-- Retrieve data from the database.
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, sqlConn)
                    cmdToExecute.CommandTimeout = 30
                    ' These parameters stay attached to this command, so new ones are needed for
                    ' each call.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "SalesPayments")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    '''<summary>
    '''Retrieves data from the SalesPayments table.
    ''' </summary>
    ''' <param name="aspParams">Parameter value(s) for where condition (passed as an array)</param>
    ''' <returns>Returns a DataSet, filled with the data selected.</returns>
    ''' <remarks>This variant of the method fills the DataSet using a WHERE clause with the LIKE operator</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        '-- Initialise variables.
        Dim aryWhere As List(Of String)
        Dim spParam As SqlParameter
        Dim strSQL As String

        ' String values are matched with LIKE, so % and _ act as wildcards. Other types, including
        ' DBNull, get =, and a NULL value then selects no rows.
        Try

            '-- Create list of WHERE clauses.
            aryWhere = New List(Of String)

            '-- Generate SQL query.
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            ' Add parameters.
            For Each spParam In aspParams
                '-- Check parameter name.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                '-- Check if the parameter value is a string. If so, we'll use a LIKE clause rather than
                '-- an = clause when adding this parameter to the WHERE clause.
                If TypeOf spParam.Value Is String Then
                    ' For example, "@fldSaleID" set to "1%" gives "[fldSaleID] LIKE @fldSaleID",
                    ' which matches any value beginning with 1.
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If aryWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            '-- Retrieve data from the database.
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, sqlConn)
                    cmdToExecute.CommandTimeout = 30
                    ' A SqlParameter cannot join a second collection, so callers must build new
                    ' parameter objects for each call.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "SalesPayments")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    '''<summary>
    '''Retrieves data from the SalesPayments table using dynamic SQL.
    ''' </summary>
    ''' <param name="aspParams">Parameter value(s) for where condition (passed as an array)</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter)

        '-- Initialise variables.
        Dim aryWhere As List(Of String)
        Dim spParam As SqlParameter
        Dim strSQL As String

        ' This combines FillLike's LIKE-for-strings rule with a verbatim ORDER BY.
        Try

            '-- Create list of WHERE clauses.
            aryWhere = New List(Of String)

            '-- Generate SQL query.
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            ' Add parameters.
            For Each spParam In aspParams
                '-- Check parameter name.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                '-- Check if the parameter value is a string. If so, we'll use a LIKE clause rather than
                '-- an = clause when adding this parameter to the WHERE clause.
                If TypeOf spParam.Value Is String Then
                    ' % and _ in a String value act as wildcards. Non-string values get an exact =
                    ' test.
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If aryWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            '-- Add the ORDER BY clause.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            '-- Retrieve data from the database.
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, sqlConn)
                    cmdToExecute.CommandTimeout = 30
                    ' The parameters stay attached to the command, so new SqlParameter objects are
                    ' needed on every call.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "SalesPayments")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub


    '''<summary>
    '''Retrieves data from the SalesPayments table.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldSaleID As Long, _
            ByVal lngfldPaymentID As Long)

        '-- Initialise variables.
        Dim strSQL As String

        ' Both keys must match. At most the matching rows are appended to the caller's DataSet,
        ' and nothing already in it is removed.
        Try

            '-- Generate SQL query.
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

            '-- Retrieve data from the database.
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, sqlConn)
                    cmdToExecute.CommandTimeout = 30
                    ' AddWithValue infers bigint from the Long arguments.
                    cmdToExecute.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    cmdToExecute.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "SalesPayments")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    '''<summary>
    '''Retrieves data from the SalesPayments table.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal lngfldSaleID As Long, ByVal lngfldPaymentID As Long)

        '-- Initialise variables.
        Dim strSQL As String

        Try

            '-- Generate SQL query.
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] " & _
                     "WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID " & _
                     "ORDER BY " & OrderByTerm(strOrderBy)

            '-- Retrieve data from the database.
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, sqlConn)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    cmdToExecute.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "SalesPayments")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub


    '''<summary>
    '''Retrieves data from the SalesPayments table.
    ''' </summary>
    ''' <returns>Returns a DataSet, filled with data in the SalesPayments table.</returns>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        '-- Initialise variables.
        Dim strSQL As String

        ' The command gets no transaction, so this fails if scConnection has a pending local
        ' transaction. Use a method that takes a transaction in that case.
        Try

            '-- Generate SQL query.
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            '-- Retrieve data from the database.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    ' If scConnection is closed, Fill opens it and closes it afterward. An open
                    ' connection is left open, and its ownership stays with the caller.
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    '''<summary>
    '''Retrieves data from the SalesPayments table.
    ''' </summary>
    ''' <returns>Returns a DataSet, filled with data in the SalesPayments table.</returns>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        '-- Initialise variables.
        Dim strSQL As String

        ' There is no transaction here either.
        Try

            '-- Generate SQL query.
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] ORDER BY " & OrderByTerm(strOrderBy)

            '-- Retrieve data from the database.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    '''<summary>
    '''Retrieves data from the SalesPayments table.
    ''' </summary>
    ''' <returns>Returns a DataSet, filled with data in the SalesPayments table.</returns>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)

        '-- Initialise variables.
        Dim aryWhere As List(Of String)
        Dim spParam As SqlParameter
        Dim strSQL As String

        ' Each parameter becomes an AND-ed = condition on the column its name gives, once the '@'
        ' is stripped. The connection belongs to the caller and is used without a transaction.
        Try

            '-- Create list of WHERE clauses.
            aryWhere = New List(Of String)

            '-- Generate SQL query.
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            '-- Add parameters.
            For Each spParam In aspParams
                '-- Check parameter name.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                '-- Add column name to list of WHERE clauses.
                aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If

            '-- Retrieve data from the database.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Callers must pass new SqlParameter objects each time, because these remain in
                ' this command's collection.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub

    '''<summary>
    '''Retrieves data from the SalesPayments table.
    ''' </summary>
    ''' <returns>Returns a DataSet, filled with data in the SalesPayments table.</returns>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)

        '-- Initialise variables.
        Dim aryWhere As List(Of String)
        Dim spParam As SqlParameter
        Dim strSQL As String

        ' The WHERE clause comes before the verbatim ORDER BY. With no parameters, every row is
        ' appended, sorted by strOrderBy.
        Try

            '-- Create list of WHERE clauses.
            aryWhere = New List(Of String)

            '-- Generate SQL query.
            strSQL = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

            '-- Add parameters.
            For Each spParam In aspParams
                '-- Check parameter name.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                '-- Add column name to list of WHERE clauses.
                aryWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If aryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
            End If

            '-- Add the ORDER BY clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            '-- Retrieve data from the database.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' A parameter cannot belong to two collections, so these objects cannot be reused
                ' in another call.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "SalesPayments")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.Fill: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)

        End Try

    End Sub
End Class
