' Loads rows of the ProductLevels table into a caller's DataSet, always under the table name
' "ProductLevels", through overloads that differ in how the connection is supplied and how rows
' are filtered and ordered. Each overload selects the same five columns. It may add a WHERE
' clause, built either from a fixed date and product code or from SqlParameters the caller
' supplies, and it may append an ORDER BY term produced by OrderByTerm. It then runs the query
' through a SqlDataAdapter. Only the first two overloads open their own connection from
' Connection.PcsConnectionString; the rest use the caller's connection, and some also use the
' caller's transaction. Every failure except a thread abort reaches the caller as an
' ApplicationException that holds the original as its inner exception.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbProductLevels

#Region "Fill Methods"

    ''' <summary>
    ''' Fetches the rows that match both a date and a product code, on a connection this method
    ''' creates and owns, so it needs no connection state from the caller. Rows go into the
    ''' DataSet's "ProductLevels" table, which the adapter creates if it is absent. Existing rows
    ''' stay, so if that table has no primary key, repeated calls add duplicate rows.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal dtfldProductLevelsDate As Date, ByVal strfldProductCode As String)
        Try
            ' Both filters are parameter markers, so the date and the code travel as typed values
            ' rather than as text inside the SQL.
            Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], [fldProductValue]" _
              & " FROM [ProductLevels]" _
              & " WHERE [fldProductLevelsDate] = @fldProductLevelsDate" _
              & " AND [fldProductCode] = @fldProductCode"
            ' The Using blocks dispose the connection, command and adapter even when Fill throws,
            ' so a failed query does not leave this connection open.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, scConnection)
                    ' After thirty seconds the query is abandoned with a timeout error, which the
                    ' general Catch below wraps.
                    cmdSelect.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET value: the Date becomes a
                    ' datetime parameter and the String becomes an nvarchar parameter.
                    cmdSelect.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
                    cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using daDataAdapter As New SqlDataAdapter(cmdSelect)
                        ' The connection is already open, so the adapter leaves it open and
                        ' closing it stays this method's job.
                        daDataAdapter.Fill(dsDataSet, "ProductLevels")
                    End Using
                End Using
                ' This explicit close runs only on the success path; when an exception occurs, the
                ' end of the Using block disposes and closes the connection instead.
                scConnection.Close()
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' A thread abort is rethrown as itself rather than wrapped, so code that catches
            ' ThreadAbortException still sees that type.
            Throw
        Catch Exp As Exception
            ' Any other failure becomes an ApplicationException whose message names the table and
            ' repeats the original message; the original stays as InnerException with its stack
            ' trace.
            Throw New System.ApplicationException("clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & Exp.Message, Exp)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same date-and-code query as the Fill above on its own connection, with an ORDER BY
    ''' appended so rows reach the DataTable in the requested order.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal dtfldProductLevelsDate As Date, ByVal strfldProductCode As String)
        Try
            ' ORDER BY must follow the WHERE clause. The sort term is whatever OrderByTerm returns
            ' for strOrderBy, inserted as SQL text, because a column to sort by cannot be passed
            ' as a parameter value.
            Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], [fldProductValue]" _
              & " FROM [ProductLevels]" _
              & " WHERE [fldProductLevelsDate] = @fldProductLevelsDate" _
              & " AND [fldProductCode] = @fldProductCode" _
              & " ORDER BY " & OrderByTerm(strOrderBy)
            ' Connection handling matches the Fill above: the connection is opened here, closed on
            ' success and disposed by Using on every path.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlCommand(strSQL, scConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
                    cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using daDataAdapter As New SqlDataAdapter(cmdSelect)
                        daDataAdapter.Fill(dsDataSet, "ProductLevels")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & Exp.Message, Exp)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row of the table on a connection the caller supplies and owns; nothing here
    ''' closes or disposes it. The adapter opens a closed connection for the duration of Fill and
    ''' closes it again, but it leaves an already open connection open.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Try
            Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], [fldProductValue]" _
              & " FROM [ProductLevels]"
            ' No transaction is set on the command, so this overload fails if the caller's
            ' connection has a pending local transaction; the overloads that take an
            ' SqlTransaction cover that case.
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                Using daDataAdapter As New SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "ProductLevels")
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & Exp.Message, Exp)
        End Try
    End Sub

    ''' <summary>
    ''' Loads all rows in order on the caller's connection; with no WHERE clause, the ORDER BY
    ''' follows FROM directly.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], [fldProductValue]" _
              & " FROM [ProductLevels]" _
              & " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                Using daDataAdapter As New SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "ProductLevels")
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & Exp.Message, Exp)
        End Try
    End Sub

    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Holds one condition per parameter; they are later joined with AND, so a row must
            ' satisfy all of them.
            Dim astrWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], [fldProductValue]" _
              & " FROM [ProductLevels]"
            For Each spParameter As SqlParameter In aspParams
                ' This check runs before any SQL is sent. Its exception is thrown inside the Try,
                ' so the general Catch wraps it again, and the caller sees the table prefix
                ' followed by this message.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' Trim strips '@' from both ends of the name, so '@fldProductCode' gives the
                ' column [fldProductCode], while the marker on the right keeps its '@'.
                astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            ' The WHERE clause is skipped for an empty parameter list, so the SQL never ends in a
            ' bare WHERE.
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects to this command; a
                ' parameter still held by another command's collection is rejected here.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "ProductLevels")
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & Exp.Message, Exp)
        End Try
    End Sub

    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim astrWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], [fldProductValue]" _
              & " FROM [ProductLevels]"
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' The sort term is appended after the WHERE clause, or directly after FROM when no
            ' parameters were given, so the clause order is valid either way.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "ProductLevels")
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & Exp.Message, Exp)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the parameter-list Fill, except that a parameter whose value is a String is
    ''' matched with LIKE, so any % or _ wildcards come from the caller's value; every other value
    ''' is matched with =.
    ''' </summary>
    Friend Shared Overloads Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim astrWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], [fldProductValue]" _
              & " FROM [ProductLevels]"
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' The choice depends on the runtime type of Value, not on SqlDbType, so an
                ' nvarchar parameter holding DBNull.Value is compared with =. Example:
                ' @fldProductCode = "AB%" gives "[fldProductCode] LIKE @fldProductCode", which
                ' matches codes that start with AB, while @fldProductLevelsQty = 5 gives
                ' "[fldProductLevelsQty] = @fldProductLevelsQty".
                If TypeOf spParameter.Value Is String Then
                    astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The parameter values are sent unchanged; LIKE sees the caller's string exactly
                ' as given, so a string with no wildcards matches only equal text.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "ProductLevels")
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & Exp.Message, Exp)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the FillLike filter with an ORDER BY; each parameter chooses between LIKE and =
    ''' exactly as in FillLike.
    ''' </summary>
    Friend Shared Overloads Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim astrWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], [fldProductValue]" _
              & " FROM [ProductLevels]"
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                If TypeOf spParameter.Value Is String Then
                    astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' The sort term is added last so that it follows any WHERE clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "ProductLevels")
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & Exp.Message, Exp)
        End Try
    End Sub

    ''' <summary>
    ''' Performs the date-and-code lookup on the caller's connection instead of a private one; the
    ''' adapter opens a closed connection and closes it afterwards, and the connection is never
    ''' disposed here.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal dtfldProductLevelsDate As Date, ByVal strfldProductCode As String)
        Try
            Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], [fldProductValue]" _
              & " FROM [ProductLevels]" _
              & " WHERE [fldProductLevelsDate] = @fldProductLevelsDate" _
              & " AND [fldProductCode] = @fldProductCode"
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' These names must match the markers in strSQL exactly, or SQL Server reports an
                ' undeclared variable when the query runs.
                cmdSelect.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
                cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daDataAdapter As New SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "ProductLevels")
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & Exp.Message, Exp)
        End Try
    End Sub

    ''' <summary>
    ''' Performs the date-and-code lookup on the caller's connection, ordered by the OrderByTerm
    ''' result placed after the WHERE clause.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal dtfldProductLevelsDate As Date, ByVal strfldProductCode As String)
        Try
            Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], [fldProductValue]" _
              & " FROM [ProductLevels]" _
              & " WHERE [fldProductLevelsDate] = @fldProductLevelsDate" _
              & " AND [fldProductCode] = @fldProductCode" _
              & " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
                cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daDataAdapter As New SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "ProductLevels")
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & Exp.Message, Exp)
        End Try
    End Sub

    ''' <summary>
    ''' Loads all rows as part of the caller's transaction. Giving the command that transaction is
    ''' required when the connection has a pending local transaction, and it lets the read see
    ''' changes the transaction has not yet committed.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], [fldProductValue]" _
              & " FROM [ProductLevels]"
            ' The three-argument constructor binds the command to stTransaction; execution fails
            ' if that transaction does not belong to scConnection.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daDataAdapter As New SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "ProductLevels")
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & Exp.Message, Exp)
        End Try
    End Sub

    ''' <summary>
    ''' Loads all rows in order inside the caller's transaction; committing or rolling back remains
    ''' the caller's job.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], [fldProductValue]" _
              & " FROM [ProductLevels]" _
              & " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daDataAdapter As New SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "ProductLevels")
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & Exp.Message, Exp)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the equality filter from the caller's parameters, as in the connection-only
    ''' parameter overload, but runs it inside the caller's transaction.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim astrWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], [fldProductValue]" _
              & " FROM [ProductLevels]"
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' Conditions appear in the same order as the parameters; because they are joined
                ' with AND, that order does not change which rows match.
                astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "ProductLevels")
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & Exp.Message, Exp)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the equality filter inside the caller's transaction and then sorts by the
    ''' OrderByTerm result.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim astrWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], [fldProductValue]" _
              & " FROM [ProductLevels]"
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' The sort term comes after any WHERE clause; with no parameters, the SQL reads "FROM
            ' [ProductLevels] ORDER BY" followed by the term.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "ProductLevels")
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & Exp.Message, Exp)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the FillLike filter inside the caller's transaction: string values are matched with
    ''' LIKE and all others with =.
    ''' </summary>
    Friend Shared Overloads Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim astrWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], [fldProductValue]" _
              & " FROM [ProductLevels]"
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' String values take the LIKE branch, so a value such as "A_1" matches any
                ' three-character code with A first and 1 last.
                If TypeOf spParameter.Value Is String Then
                    astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "ProductLevels")
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & Exp.Message, Exp)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the FillLike filter inside the caller's transaction, followed by the OrderByTerm
    ''' sort.
    ''' </summary>
    Friend Shared Overloads Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim astrWhere As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], [fldProductValue]" _
              & " FROM [ProductLevels]"
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                If TypeOf spParameter.Value Is String Then
                    astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                Else
                    astrWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' The sort term is placed after the WHERE clause, or after FROM when no parameters
            ' were given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "ProductLevels")
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & Exp.Message, Exp)
        End Try
    End Sub

    ''' <summary>
    ''' Performs the date-and-code lookup inside the caller's transaction and on its connection,
    ''' neither of which is closed or ended here.
    ''' </summary>
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal dtfldProductLevelsDate As Date, ByVal strfldProductCode As String)
        Try
            Dim strSQL As String = "SELECT [fldProductLevelsDate], [fldProductCode], [fldProductLevelsQty], [fldProductLevelsWeight], [fldProductValue]" _
              & " FROM [ProductLevels]" _
              & " WHERE [fldProductLevelsDate] = @fldProductLevelsDate" _
              & " AND [fldProductCode] = @fldProductCode"
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' As in the other overloads, the Date and the String become datetime and nvarchar
                ' parameters through AddWithValue.
                cmdSelect.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
                cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daDataAdapter As New SqlDataAdapter(cmdSelect)
                    daDataAdapter.Fill(dsDataSet, "ProductLevels")
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbProductLevels.Fill: Error retrieving data from table ""ProductLevels"": " & Exp.Message, Exp)
        End Try
    End Sub

#End Region

End Class
