' Loads rows of the Customer table into a table named "Customer" inside a caller-supplied DataSet,
' using a SqlDataAdapter over a caller-supplied SqlConnection. The overloads differ in three ways.
' The filter can be none, an equality filter built from SqlParameter names, a LIKE filter for
' string-valued parameters, or a single fldCustomerID. An ORDER BY can be added after
' IsSafeOrderBy accepts it, with the text produced by OrderByTerm. The command can be enlisted in
' a SqlTransaction. Every method builds the same sixteen-column SELECT, appends WHERE and then
' ORDER BY, and runs with a 30-second timeout. Any failure other than ThreadAbortException is
' wrapped in an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCustomer

    ''' <summary>
    ''' Unfiltered, unsorted load of every Customer row. The connection may be open or closed.
    ''' SqlDataAdapter.Fill opens a closed connection for the duration of the call and closes it
    ''' again, and it leaves an already open connection open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        Try
            Dim strQuerySQL As String
            ' The sixteen columns listed here become the DataColumns, in this order, when Fill
            ' creates a new "Customer" table. The same list is repeated in every method of this
            ' file, so a column change has to be made in each copy to keep all overloads returning
            ' the same shape.
            strQuerySQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], " &
                "[fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], " &
                "[fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], " &
                "[fldCustomerActive], [fldCustomerPoints] " &
                "FROM [Customer]"

            Using sqlCommand As New SqlCommand(strQuerySQL, scConnection)
                ' A query that runs longer than 30 seconds raises a SqlException, which the
                ' generic Catch below wraps.
                sqlCommand.CommandTimeout = 30

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    ' Fill appends rows to an existing "Customer" table. Only when that table has
                    ' a primary key are incoming rows matched to existing ones and refreshed
                    ' instead, so two calls into a table without a key leave every row twice.
                    sqlDataAdapter.Fill(dsDataSet, "Customer")
                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so an abort isn't turned into a data
            ' error. The order of the two Catch clauses matters: the first matching clause wins,
            ' and the Exception clause would otherwise catch the abort too.
            Throw
        Catch Exp As Exception
            ' The message names the table and carries the provider's text. The original exception
            ' stays in InnerException for callers that need, for example, the SqlException number.
            Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Same query as the unfiltered Fill, with an ORDER BY clause added whose text comes from
    ''' OrderByTerm applied to strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        Try
            ' The check runs before any SQL is built, so a rejected sort string never reaches the
            ' server. Because the Throw is inside the Try, the caller does not get this exception
            ' directly. It gets the outer "clsDbCustomer.Fill: Error retrieving data..."
            ' ApplicationException, with this one as its InnerException.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            Dim strQuerySQL As String
            ' "FROM [Customer] " ends in a space so that the table name and ORDER BY stay separate
            ' words in the SQL text.
            strQuerySQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], " &
                "[fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], " &
                "[fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], " &
                "[fldCustomerActive], [fldCustomerPoints] " &
                "FROM [Customer] " &
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlCommand As New SqlCommand(strQuerySQL, scConnection)
                sqlCommand.CommandTimeout = 30

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    sqlDataAdapter.Fill(dsDataSet, "Customer")
                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            ' The message prefix reads "clsDbCustomer.Fill" in every overload, including FillSort
            ' and FillLike. The text alone therefore doesn't tell which method failed; the inner
            ' exception's stack trace does.
            Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Equality filter built from the parameters themselves: each parameter name, without its '@',
    ''' is used as the column name. Passing no parameters gives the unfiltered query.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

        Try
            Dim strQuerySQL As String
            Dim strParamSQL As New List(Of String)
            Dim sqlParam As SqlParameter

            strQuerySQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], " &
                "[fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], " &
                "[fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], " &
                "[fldCustomerActive], [fldCustomerPoints] " &
                "FROM [Customer]"

            ' Example: parameters "@fldCustomerState" = "A" and "@fldCustomerActive" = True give
            ' WHERE [fldCustomerState] = @fldCustomerState AND [fldCustomerActive] =
            ' @fldCustomerActive. A row must meet every condition to be returned.
            For Each sqlParam In aspParams
                ' The '@' is required because the same name is written into the SQL as the
                ' placeholder. The check throws on the first bad name, before anything is sent to
                ' the server, and the Catch below wraps it like any other error.
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If

                ' Trim("@") strips '@' from both ends of the name to form the bracketed column
                ' name, while the untrimmed name stays as the placeholder. A name that isn't a
                ' Customer column passes this step and fails at the server as an invalid column.
                strParamSQL.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
            Next
            ' With an empty ParamArray the list stays empty and no WHERE is added, so every row is
            ' returned.
            If strParamSQL.Count > 0 Then
                strQuerySQL = strQuerySQL & " WHERE " & Join(strParamSQL.ToArray(), " AND ")
            End If

            Using sqlCommand As New SqlCommand(strQuerySQL, scConnection)
                sqlCommand.CommandTimeout = 30
                ' These are the same SqlParameter objects whose names built the WHERE text, so
                ' names and placeholders match by construction. AddRange rejects a parameter that
                ' another command's collection already holds. A parameter whose Value is DBNull
                ' produces "= @name", which under SQL Server's default ANSI_NULLS setting matches
                ' no rows.
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    sqlDataAdapter.Fill(dsDataSet, "Customer")
                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Parameterised equality filter as in the ParamArray Fill, followed by ORDER BY. Both the sort
    ''' string and the parameter names are checked before the query runs.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

        Try
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            Dim strQuerySQL As String
            Dim strParamSQL As New List(Of String)
            Dim sqlParam As SqlParameter

            strQuerySQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], " &
                "[fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], " &
                "[fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], " &
                "[fldCustomerActive], [fldCustomerPoints] " &
                "FROM [Customer]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If

                strParamSQL.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
            Next
            If strParamSQL.Count > 0 Then
                strQuerySQL = strQuerySQL & " WHERE " & Join(strParamSQL.ToArray(), " AND ")
            End If

            ' SQL requires ORDER BY after the WHERE clause, so it is appended only once the filter
            ' text is complete. The leading space separates it from the table name or from the
            ' last condition.
            strQuerySQL = strQuerySQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlCommand As New SqlCommand(strQuerySQL, scConnection)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    sqlDataAdapter.Fill(dsDataSet, "Customer")
                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Works like the ParamArray Fill, except that parameters holding a String are compared with
    ''' LIKE rather than "=".
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

        Try
            Dim strQuerySQL As String
            Dim strParamSQL As New List(Of String)
            Dim sqlParam As SqlParameter

            strQuerySQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], " &
                "[fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], " &
                "[fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], " &
                "[fldCustomerActive], [fldCustomerPoints] " &
                "FROM [Customer]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If

                ' The operator depends on the runtime type of Value: a String uses LIKE, and
                ' anything else (numbers, Boolean, Nothing, DBNull) uses "=". No wildcards are
                ' added here, so the caller puts them in the value. For example,
                ' "@fldCustomerName" = "Sm%" gives [fldCustomerName] LIKE @fldCustomerName and
                ' matches names beginning with "Sm". Characters such as % and _ in a value always
                ' act as wildcards.
                If TypeOf sqlParam.Value Is String Then
                    strParamSQL.Add("[" & sqlParam.ParameterName.Trim("@") & "] LIKE " & sqlParam.ParameterName)
                Else
                    strParamSQL.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
                End If
            Next
            If strParamSQL.Count > 0 Then
                strQuerySQL = strQuerySQL & " WHERE " & Join(strParamSQL.ToArray(), " AND ")
            End If

            Using sqlCommand As New SqlCommand(strQuerySQL, scConnection)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    sqlDataAdapter.Fill(dsDataSet, "Customer")
                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' FillLike's mixed LIKE/= filter followed by ORDER BY. The sort string is validated before any
    ''' filter text is built.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

        Try
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            Dim strQuerySQL As String
            Dim strParamSQL As New List(Of String)
            Dim sqlParam As SqlParameter

            strQuerySQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], " &
                "[fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], " &
                "[fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], " &
                "[fldCustomerActive], [fldCustomerPoints] " &
                "FROM [Customer]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If

                If TypeOf sqlParam.Value Is String Then
                    strParamSQL.Add("[" & sqlParam.ParameterName.Trim("@") & "] LIKE " & sqlParam.ParameterName)
                Else
                    strParamSQL.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
                End If
            Next
            If strParamSQL.Count > 0 Then
                strQuerySQL = strQuerySQL & " WHERE " & Join(strParamSQL.ToArray(), " AND ")
            End If

            ' Appended last, after all LIKE and "=" conditions have been joined with AND.
            strQuerySQL = strQuerySQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlCommand As New SqlCommand(strQuerySQL, scConnection)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    sqlDataAdapter.Fill(dsDataSet, "Customer")
                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the rows whose fldCustomerID equals the given value. If no row matches, Fill adds no
    ''' rows.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldCustomerID As Long)

        Try
            Dim strQuerySQL As String
            strQuerySQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], " &
                "[fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], " &
                "[fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], " &
                "[fldCustomerActive], [fldCustomerPoints] " &
                "FROM [Customer] " &
                "WHERE [fldCustomerID] = @fldCustomerID"

            Using sqlCommand As New SqlCommand(strQuerySQL, scConnection)
                sqlCommand.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.BigInt from the Long, and the name matches the
                ' fixed placeholder in the WHERE text. Example: passing 42 sends @fldCustomerID =
                ' 42 and returns the rows with that ID.
                sqlCommand.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    sqlDataAdapter.Fill(dsDataSet, "Customer")
                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' ID lookup with sorting. The WHERE clause is fixed and always present, so OrderByTerm's text
    ''' always follows it.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldCustomerID As Long)

        Try
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            Dim strQuerySQL As String
            strQuerySQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], " &
                "[fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], " &
                "[fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], " &
                "[fldCustomerActive], [fldCustomerPoints] " &
                "FROM [Customer] " &
                "WHERE [fldCustomerID] = @fldCustomerID " &
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlCommand As New SqlCommand(strQuerySQL, scConnection)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    sqlDataAdapter.Fill(dsDataSet, "Customer")
                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Unfiltered load run inside the caller's transaction. When the connection has a pending local
    ''' transaction, SqlCommand requires that transaction to be set. Without it the command fails
    ''' with InvalidOperationException, which is wrapped here like any other error. stTransaction
    ''' must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try
            Dim strQuerySQL As String
            strQuerySQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], " &
                "[fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], " &
                "[fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], " &
                "[fldCustomerActive], [fldCustomerPoints] " &
                "FROM [Customer]"

            ' Passing stTransaction to the constructor enlists the command, so the SELECT also
            ' sees rows this transaction has written but not yet committed.
            Using sqlCommand As New SqlCommand(strQuerySQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    sqlDataAdapter.Fill(dsDataSet, "Customer")
                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Transactional version of the unfiltered FillSort; the sort string is still validated before
    ''' the query is built.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            Dim strQuerySQL As String
            strQuerySQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], " &
                "[fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], " &
                "[fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], " &
                "[fldCustomerActive], [fldCustomerPoints] " &
                "FROM [Customer] " &
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlCommand As New SqlCommand(strQuerySQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    sqlDataAdapter.Fill(dsDataSet, "Customer")
                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Transactional version of the ParamArray Fill. The same '@' check and name-to-column rule
    ''' apply, and the command is enlisted in stTransaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

        Try
            Dim strQuerySQL As String
            Dim strParamSQL As New List(Of String)
            Dim sqlParam As SqlParameter

            strQuerySQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], " &
                "[fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], " &
                "[fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], " &
                "[fldCustomerActive], [fldCustomerPoints] " &
                "FROM [Customer]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If

                strParamSQL.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
            Next
            If strParamSQL.Count > 0 Then
                strQuerySQL = strQuerySQL & " WHERE " & Join(strParamSQL.ToArray(), " AND ")
            End If

            Using sqlCommand As New SqlCommand(strQuerySQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    sqlDataAdapter.Fill(dsDataSet, "Customer")
                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Transactional equality filter with sorting. The WHERE text is built first, ORDER BY is
    ''' appended after it, and then the command runs on stTransaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

        Try
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            Dim strQuerySQL As String
            Dim strParamSQL As New List(Of String)
            Dim sqlParam As SqlParameter

            strQuerySQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], " &
                "[fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], " &
                "[fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], " &
                "[fldCustomerActive], [fldCustomerPoints] " &
                "FROM [Customer]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If

                strParamSQL.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
            Next
            If strParamSQL.Count > 0 Then
                strQuerySQL = strQuerySQL & " WHERE " & Join(strParamSQL.ToArray(), " AND ")
            End If

            strQuerySQL = strQuerySQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlCommand As New SqlCommand(strQuerySQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    sqlDataAdapter.Fill(dsDataSet, "Customer")
                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Transactional FillLike: string parameters use LIKE and all others use "=", joined with AND
    ''' and run inside stTransaction.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

        Try
            Dim strQuerySQL As String
            Dim strParamSQL As New List(Of String)
            Dim sqlParam As SqlParameter

            strQuerySQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], " &
                "[fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], " &
                "[fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], " &
                "[fldCustomerActive], [fldCustomerPoints] " &
                "FROM [Customer]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If

                ' Example: "@fldCustomerCity" = "%port%" and "@fldCustomerPoints" = 0 give
                ' [fldCustomerCity] LIKE @fldCustomerCity AND [fldCustomerPoints] =
                ' @fldCustomerPoints.
                If TypeOf sqlParam.Value Is String Then
                    strParamSQL.Add("[" & sqlParam.ParameterName.Trim("@") & "] LIKE " & sqlParam.ParameterName)
                Else
                    strParamSQL.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
                End If
            Next
            If strParamSQL.Count > 0 Then
                strQuerySQL = strQuerySQL & " WHERE " & Join(strParamSQL.ToArray(), " AND ")
            End If

            Using sqlCommand As New SqlCommand(strQuerySQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    sqlDataAdapter.Fill(dsDataSet, "Customer")
                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Transactional FillLikeSort. It validates the sort string, builds the mixed LIKE/= filter,
    ''' appends ORDER BY and runs the command on stTransaction.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

        Try
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            Dim strQuerySQL As String
            Dim strParamSQL As New List(Of String)
            Dim sqlParam As SqlParameter

            strQuerySQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], " &
                "[fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], " &
                "[fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], " &
                "[fldCustomerActive], [fldCustomerPoints] " &
                "FROM [Customer]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If

                If TypeOf sqlParam.Value Is String Then
                    strParamSQL.Add("[" & sqlParam.ParameterName.Trim("@") & "] LIKE " & sqlParam.ParameterName)
                Else
                    strParamSQL.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
                End If
            Next
            If strParamSQL.Count > 0 Then
                strQuerySQL = strQuerySQL & " WHERE " & Join(strParamSQL.ToArray(), " AND ")
            End If

            strQuerySQL = strQuerySQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlCommand As New SqlCommand(strQuerySQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    sqlDataAdapter.Fill(dsDataSet, "Customer")
                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & Exp.Message, Exp)
        End Try

    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldCustomerID As Long)

        Try
            Dim strQuerySQL As String
            strQuerySQL = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], " &
                "[fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], " &
                "[fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], " &
                "[fldCustomerActive], [fldCustomerPoints] " &
                "FROM [Customer] " &
                "WHERE [fldCustomerID] = @fldCustomerID"

            Using sqlCommand As New SqlCommand(strQuerySQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                ' This name must stay identical to the placeholder in the WHERE text above, or the
                ' server reports an undeclared variable.
                sqlCommand.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    sqlDataAdapter.Fill(dsDataSet, "Customer")
                End Using
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            ' A caller deciding whether to roll back stTransaction receives an
            ' ApplicationException here. Any SqlException is available as its InnerException.
            Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & Exp.Message, Exp)
        End Try

    End Sub

End Class
