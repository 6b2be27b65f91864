' Loads rows of the HideCompany table into a DataSet that the caller supplies, always into a
' DataTable named "HideCompany", using SqlDataAdapter. Each overload starts from the same SELECT
' column list. It then narrows the rows with a WHERE clause built from SqlParameter names, from a
' single ID, or not at all. It may append an ORDER BY term produced by OrderByTerm, then runs with
' a 30-second timeout, either with or without the caller's SqlTransaction. The Sort variants add
' ordering, and the Like variants switch string parameters to LIKE matching. Any failure other
' than a thread abort is rewrapped as an ApplicationException that keeps the original as its inner
' exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbHideCompany

#Region "Fill Command Methods"

    ''' <summary>
    ''' Populates a DataSet with records from the HideCompany table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled with database records.</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        ' Reads every row with no filter. Rows are added to whatever the DataSet already holds
        ' under "HideCompany", so filling the same DataSet twice can append the rows again unless
        ' that table has a primary key for the adapter to merge on.
        Try
            ' Every method here repeats this column list and fills the same DataTable name. If one
            ' list differed, the adapter would add the extra columns to the shared table and rows
            ' from the narrower query would leave them DBNull. Weight1 and Weight10 are read with
            ' Min and Price columns only, while Weight2 to Weight9 also read a Max column.
            Dim strSqlCommand As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], " & _
                                          "[fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], " & _
                                          "[fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                                          "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], " & _
                                          "[fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], " & _
                                          "[fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], " & _
                                          "[fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], " & _
                                          "[fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], " & _
                                          "[fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], " & _
                                          "[fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], " & _
                                          "[fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                                          "FROM [HideCompany]"

            ' The connection may be open or closed. SqlDataAdapter.Fill opens a closed connection
            ' for the fill and closes it again, but it leaves an already open connection open.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCommand, scConnection)
                ' CommandTimeout is in seconds. If the query runs longer than 30, the resulting
                ' SqlException is caught below and rewrapped like any other error.
                cmdToExecute.CommandTimeout = 30

                ' The Using blocks dispose the adapter and then the command. The filled DataTable
                ' stays in the caller's DataSet and is not affected by that disposal.
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' On first use, Fill creates the "HideCompany" table with columns taken from
                    ' the result set, so its column names are those of the SELECT list.
                    daAdapter.Fill(dsDataSet, "HideCompany")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged before the general handler can see it.
            ' This way an aborted thread is not reported as a data retrieval error inside an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' SQL errors, timeouts and any other failure become an ApplicationException. Its
            ' message appends the original message text, and its InnerException keeps the original
            ' exception, including any SqlException details a caller needs.
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Populates a DataSet with records from the HideCompany table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled with database records.</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        ' Returns every row, ordered by strOrderBy. strOrderBy is placed into the SQL text as
        ' written, not as a parameter, so it must be a valid ORDER BY list such as
        ' "[fldHideCompanyName] DESC".
        Try
            ' This is the same column list as Fill, with ORDER BY added. The text after ORDER BY
            ' is whatever OrderByTerm returns for strOrderBy, so changing how that term is built
            ' changes all five sorting methods here.
            Dim strSqlCommand As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], " & _
                                          "[fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], " & _
                                          "[fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                                          "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], " & _
                                          "[fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], " & _
                                          "[fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], " & _
                                          "[fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], " & _
                                          "[fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], " & _
                                          "[fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], " & _
                                          "[fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], " & _
                                          "[fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                                          "FROM [HideCompany] " & _
                                          "ORDER BY " & OrderByTerm(strOrderBy)

            ' Without a transaction argument, this command cannot run on a connection that has a
            ' pending local transaction, because SqlCommand rejects it. The transaction overloads
            ' further down cover that case.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCommand, scConnection)
                ' This uses the same 30-second limit as the other overloads.
                cmdToExecute.CommandTimeout = 30

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' The sorted rows go into the same "HideCompany" table that Fill uses. When
                    ' that table has no primary key, rows already there keep their positions and
                    ' the new ones are added after them, so the order holds only among the rows
                    ' added by this call.
                    daAdapter.Fill(dsDataSet, "HideCompany")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' The thread abort passes through unwrapped here too, for the same reason as in the
            ' first Fill.
            Throw
        Catch ex As Exception
            ' The message prefix names Fill in this and every other overload. The stack trace of
            ' the thrown exception, not its text, shows which method failed.
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Populates a DataSet with records from the HideCompany table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled with database records.</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    ''' <param name="aspParams">array of sql params to be included in where clause</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Builds an equality filter from the parameters themselves. The name of each parameter,
        ' without its '@', is taken as the column to compare, and its value is sent as a bound
        ' parameter. A call with no parameters gives an empty array and returns all rows, just as
        ' the first Fill does.
        Try
            Dim strSqlCommand As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], " & _
                                          "[fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], " & _
                                          "[fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                                          "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], " & _
                                          "[fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], " & _
                                          "[fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], " & _
                                          "[fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], " & _
                                          "[fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], " & _
                                          "[fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], " & _
                                          "[fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], " & _
                                          "[fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                                          "FROM [HideCompany]"

            ' asWhere collects one condition per parameter, in the order the parameters were
            ' passed.
            Dim asWhere As New List(Of String)
            Dim spParam As SqlParameter
            ' Each SqlParameter is checked and turned into a condition before the command is
            ' created, so a bad name stops the method before anything reaches the server.
            For Each spParam In aspParams
                ' Names must start with '@' because the same name serves both as the source of the
                ' column name and as the placeholder in the SQL text. A name such as
                ' "fldHideCompanyCode" with no '@' is rejected here.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This exception is raised inside the Try, so the catch below wraps it again.
                    ' The caller sees the general retrieval message followed by this text.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim removes '@' from both ends of the name, so "@fldHideCompanyActive" yields
                ' "[fldHideCompanyActive] = @fldHideCompanyActive". A name that does not match a
                ' column of HideCompany makes the query fail on the server, and that failure
                ' surfaces through the catch below.
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With @fldHideCompanyCity and @fldHideCompanyActive, the text ends "FROM
            ' [HideCompany] WHERE [fldHideCompanyCity] = @fldHideCompanyCity AND
            ' [fldHideCompanyActive] = @fldHideCompanyActive". With no parameters, the WHERE is
            ' left out.
            If asWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCommand, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command as they are, so
                ' their names must match the placeholders written above. A SqlParameter can belong
                ' to only one parameter collection, so the same instances cannot be added to
                ' another command while this one holds them. A parameter whose Value is Nothing
                ' rather than DBNull.Value is not sent, and the server reports it as missing.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' The rows that match every condition are added to the "HideCompany" table.
                    ' Conditions are joined with AND, so each extra parameter can only narrow the
                    ' result.
                    daAdapter.Fill(dsDataSet, "HideCompany")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors from the name check above and errors from the server both arrive here and get
            ' the same wrapping.
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Populates a DataSet with records from the HideCompany table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled with database records.</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    ''' <param name="aspParams">array of sql params to be included in where clause</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Combines the parameter filter of the overload above with ordering. The WHERE is built
        ' the same way, and ORDER BY is appended after it.
        Try
            Dim strSqlCommand As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], " & _
                                          "[fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], " & _
                                          "[fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                                          "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], " & _
                                          "[fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], " & _
                                          "[fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], " & _
                                          "[fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], " & _
                                          "[fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], " & _
                                          "[fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], " & _
                                          "[fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], " & _
                                          "[fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                                          "FROM [HideCompany]"

            Dim asWhere As New List(Of String)
            Dim spParam As SqlParameter
            ' Parameters are processed in the order passed, and that order fixes the order of the
            ' AND conditions in the text.
            For Each spParam In aspParams
                ' The '@' rule applies here as well, since the name again supplies both the column
                ' and the placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' For example, "@fldHideCompanyState" gives "[fldHideCompanyState] =
                ' @fldHideCompanyState".
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE is added only when at least one condition exists, so an empty array still
            ' produces valid SQL.
            If asWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' SQL requires ORDER BY to follow WHERE, so it is appended only after the conditions
            ' have been joined. With no parameters, the text goes straight from FROM to ORDER BY.
            strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCommand, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Only the filter values are bound as parameters. The ORDER BY text is part of the
                ' command string itself.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Sorted, filtered rows are added to the shared "HideCompany" table, like the
                    ' rows added by the other overloads.
                    daAdapter.Fill(dsDataSet, "HideCompany")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapped with the same prefix as every overload, keeping the original as
            ' InnerException.
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Populates a DataSet with records from the HideCompany table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled with database records.</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    ''' <param name="aspParams">array of sql params to be included in where clause</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Works like the parameter Fill, but String values are matched with LIKE, so the caller
        ' can put wildcards in the value itself. Values of other types still use equality.
        Try
            Dim strSqlCommand As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], " & _
                                          "[fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], " & _
                                          "[fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                                          "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], " & _
                                          "[fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], " & _
                                          "[fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], " & _
                                          "[fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], " & _
                                          "[fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], " & _
                                          "[fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], " & _
                                          "[fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], " & _
                                          "[fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                                          "FROM [HideCompany]"

            Dim asWhere As New List(Of String)
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                ' Names are checked before the type test, so a bad name is rejected whatever its
                ' value.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A String value chooses LIKE even if the parameter was declared as
                ' another type, while an Integer or Boolean value chooses '='.
                If TypeOf (spParam.Value) Is String Then
                    ' No wildcards are added here. A value of "Smi%" matches text starting with
                    ' "Smi", while a value with no % or _ matches only the whole text. A % or _
                    ' that the caller meant literally also acts as a wildcard.
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' DBNull.Value is not a String, so it ends up here as "= @name". Under SQL
                    ' Server's default ANSI_NULLS setting, that matches no rows at all, including
                    ' rows whose column is NULL.
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' As in the equality overloads, the conditions are joined with AND and the clause is
            ' omitted when there are none.
            If asWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCommand, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Parameters are attached unchanged. The LIKE or '=' choice above affects only the
                ' SQL text, not how the values are sent.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Matching rows go into the same "HideCompany" table as the other overloads.
                    daAdapter.Fill(dsDataSet, "HideCompany")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This method's failures also carry the Fill prefix.
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Populates a DataSet with records from the HideCompany table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled with database records.</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    ''' <param name="aspParams">array of sql params to be included in where clause</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Applies the same filter as FillLike, then the ORDER BY term, in the same sequence as the
        ' other sort variants.
        Try
            Dim strSqlCommand As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], " & _
                                          "[fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], " & _
                                          "[fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                                          "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], " & _
                                          "[fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], " & _
                                          "[fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], " & _
                                          "[fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], " & _
                                          "[fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], " & _
                                          "[fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], " & _
                                          "[fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], " & _
                                          "[fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                                          "FROM [HideCompany]"

            Dim asWhere As New List(Of String)
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This is the same '@' check as FillLike, and it is wrapped by the catch below
                    ' when it fails.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' For example, @fldHideCompanyName set to "A%" and @fldHideCompanyActive set to
                ' True produce "WHERE [fldHideCompanyName] LIKE @fldHideCompanyName AND
                ' [fldHideCompanyActive] = @fldHideCompanyActive".
                If TypeOf (spParam.Value) Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, Booleans, dates and DBNull take this equality branch.
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' This is appended after the WHERE, so the rows that pass the LIKE and equality tests
            ' come back in the order OrderByTerm sets.
            strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCommand, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Only filter values are bound. The sort term is already in the text.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' The ordering holds only among the rows added by this call, since the table
                    ' may already hold rows from earlier fills.
                    daAdapter.Fill(dsDataSet, "HideCompany")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapped as in the other overloads.
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Populates a DataSet with a single record from the HideCompany table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled with database records.</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldHideCompanyID As Long)

        ' Fetches the rows whose fldHideCompanyID equals the given value. An ID with no match adds
        ' no rows and raises no error.
        Try
            ' The ID is compared through the @fldHideCompanyID placeholder, so the number is never
            ' written into the SQL text.
            Dim strSqlCommand As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], " & _
                                          "[fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], " & _
                                          "[fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                                          "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], " & _
                                          "[fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], " & _
                                          "[fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], " & _
                                          "[fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], " & _
                                          "[fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], " & _
                                          "[fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], " & _
                                          "[fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], " & _
                                          "[fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                                          "FROM [HideCompany] " & _
                                          "WHERE [fldHideCompanyID] = @fldHideCompanyID"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCommand, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET type, so the Long is sent as
                ' bigint. The name must match the @fldHideCompanyID placeholder in the text above.
                cmdToExecute.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Rows are appended to the shared "HideCompany" table, so a caller that wants
                    ' only this record in the table must clear it first or fill a fresh DataSet.
                    daAdapter.Fill(dsDataSet, "HideCompany")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A bad connection or a missing table surfaces here with the same wrapping as the
            ' other overloads.
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Populates a DataSet with a single record from the HideCompany table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled with database records.</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldHideCompanyID As Long)

        ' Uses the same ID filter as the overload above, plus an ORDER BY term. The ordering only
        ' has an effect when more than one row has the given ID.
        Try
            ' The WHERE and ORDER BY are fixed parts of the text, and only the ID is bound as a
            ' parameter.
            Dim strSqlCommand As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], " & _
                                          "[fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], " & _
                                          "[fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                                          "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], " & _
                                          "[fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], " & _
                                          "[fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], " & _
                                          "[fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], " & _
                                          "[fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], " & _
                                          "[fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], " & _
                                          "[fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], " & _
                                          "[fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                                          "FROM [HideCompany] " & _
                                          "WHERE [fldHideCompanyID] = @fldHideCompanyID " & _
                                          "ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCommand, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' This binds the same bigint parameter as the single-ID Fill.
                cmdToExecute.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' The rows are added to the same "HideCompany" table as in every other
                    ' overload.
                    daAdapter.Fill(dsDataSet, "HideCompany")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Populates a DataSet with records from the HideCompany table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled with database records.</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    ''' <param name="stTransaction">Sql transaction to be used.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction)

        ' Reads all rows as the first Fill does, but inside the caller's transaction. It therefore
        ' sees that transaction's own uncommitted changes and can run while a transaction is open
        ' on the connection.
        Try
            Dim strSqlCommand As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], " & _
                                          "[fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], " & _
                                          "[fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                                          "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], " & _
                                          "[fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], " & _
                                          "[fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], " & _
                                          "[fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], " & _
                                          "[fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], " & _
                                          "[fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], " & _
                                          "[fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], " & _
                                          "[fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                                          "FROM [HideCompany]"

            ' The transaction must belong to scConnection. SqlCommand requires a transaction to be
            ' set whenever its connection has a pending local transaction, and rejects one that
            ' belongs to another connection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCommand, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Filling neither commits nor rolls back. The caller keeps ownership of the
                    ' transaction and decides its outcome.
                    daAdapter.Fill(dsDataSet, "HideCompany")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' After a server error, the caller still holds the transaction and must decide whether
            ' it can be committed.
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Populates a DataSet with records from the HideCompany table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to be filled with database records.</param>
    ''' <param name="scConnection">Sql connection to be used.</param>
    ''' <param name="stTransaction">Sql transaction to be used.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction)

        ' Combines the transaction binding of the overload above with the ORDER BY term used by
        ' the other sort variants.
        Try
            Dim strSqlCommand As String = "SELECT [fldHideCompanyID], [fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], " & _
                                          "[fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], " & _
                                          "[fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], " & _
                                          "[fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], " & _
                                          "[fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], " & _
                                          "[fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], " & _
                                          "[fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], " & _
                                          "[fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], " & _
                                          "[fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], " & _
                                          "[fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], " & _
                                          "[fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price] " & _
                                          "FROM [HideCompany] " & _
                                          "ORDER BY " & OrderByTerm(strOrderBy)

            ' Both the connection and the transaction come from the caller and are not disposed
            ' here. Only the command and the adapter are.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSqlCommand, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Rows are added within the transaction to the same "HideCompany" table,
                    ' ordered as OrderByTerm sets for this call's rows.
                    daAdapter.Fill(dsDataSet, "HideCompany")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped, as in every overload.
            Throw
        Catch ex As Exception
            ' Errors inside the transaction are wrapped as elsewhere. The caller must check
            ' whether the transaction can still be committed after such a failure.
            Throw New ApplicationException("clsDbHideCompany.Fill: Error retrieving data from table ""HideCompany"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
