' Reads rows from the HideCompany table into the class's typed dataset, table and row types, using
' the same 43-column SELECT in every method. The methods without a transaction argument fill a new
' clsDsHideCompany, either by primary key or through a WHERE clause built from SqlParameters the
' caller supplies. The methods that take a SqlTransaction fill a clsDtHideCompany instead and
' return only its first row, or Nothing. Each parameter-driven method takes the column name from
' the parameter's own name, so @fldHideCompanyCode filters [fldHideCompanyCode]. Every method
' wraps failures in an ApplicationException that keeps the cause as InnerException, but lets
' ThreadAbortException pass through unchanged.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbHideCompany

#Region " Select Methods "

    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsHideCompany
        ' The validation errors thrown below are raised inside this Try, so callers receive them
        ' wrapped by the general handler: the original ApplicationException becomes InnerException
        ' and its message is appended to the outer one.
        Try
            Dim strSQL As String
            Dim liParam As SqlParameter

            ' Get all fields into array with correct delimiting
            Dim arrWhere As New List(Of String)
            ' Weight1 and Weight10 contribute only their Min and Price columns, while Weight2
            ' through Weight9 each contribute Min, Max and Price. The same list is repeated in
            ' every method here, so a column change has to be made in each copy to keep the filled
            ' tables alike.
            strSQL = "SELECT [fldHideCompanyID], " & _
                     "[fldHideCompanyCode], " & _
                     "[fldHideCompanyName], " & _
                     "[fldHideCompanyAddress], " & _
                     "[fldHideCompanyCity], " & _
                     "[fldHideCompanyState], " & _
                     "[fldHideCompanyPostcode], " & _
                     "[fldHideCompanyTel], " & _
                     "[fldHideCompanyFax], " & _
                     "[fldHideCompanyEmail], " & _
                     "[fldHideCompanyWeb], " & _
                     "[fldHideCompanyABN], " & _
                     "[fldHideCompanyContact1], " & _
                     "[fldHideCompanyContact2], " & _
                     "[fldHideCompanyActive], " & _
                     "[fldHideCompanyWeight1Min], " & _
                     "[fldHideCompanyWeight1Price], " & _
                     "[fldHideCompanyWeight2Min], " & _
                     "[fldHideCompanyWeight2Max], " & _
                     "[fldHideCompanyWeight2Price], " & _
                     "[fldHideCompanyWeight3Min], " & _
                     "[fldHideCompanyWeight3Max], " & _
                     "[fldHideCompanyWeight3Price], " & _
                     "[fldHideCompanyWeight4Min], " & _
                     "[fldHideCompanyWeight4Max], " & _
                     "[fldHideCompanyWeight4Price], " & _
                     "[fldHideCompanyWeight5Min], " & _
                     "[fldHideCompanyWeight5Max], " & _
                     "[fldHideCompanyWeight5Price], " & _
                     "[fldHideCompanyWeight6Min], " & _
                     "[fldHideCompanyWeight6Max], " & _
                     "[fldHideCompanyWeight6Price], " & _
                     "[fldHideCompanyWeight7Min], " & _
                     "[fldHideCompanyWeight7Max], " & _
                     "[fldHideCompanyWeight7Price], " & _
                     "[fldHideCompanyWeight8Min], " & _
                     "[fldHideCompanyWeight8Max], " & _
                     "[fldHideCompanyWeight8Price], " & _
                     "[fldHideCompanyWeight9Min], " & _
                     "[fldHideCompanyWeight9Max], " & _
                     "[fldHideCompanyWeight9Price], " & _
                     "[fldHideCompanyWeight10Min], " & _
                     "[fldHideCompanyWeight10Price] " & _
                     "FROM [HideCompany]"

            ' Each condition uses the parameter name without its '@' as the column, so parameter
            ' names must equal real column names, or the server rejects the statement when it
            ' runs.
            For Each liParam In aspParams
                ' Without this check, a name like "fldHideCompanyCode" would produce
                ' "[fldHideCompanyCode] LIKE fldHideCompanyCode", comparing the column with itself
                ' instead of with the parameter value.
                If Not liParam.ParameterName.StartsWith("@") Then
                    ' Throwing here stops the loop before any command exists, so nothing reaches
                    ' the server.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & liParam.ParameterName)
                End If
                ' The operator depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A String value becomes the LIKE pattern, so "Acme" matches only that
                ' text (under the column's collation), while "Ac%" matches any value that starts
                ' with Ac.
                If TypeOf liParam.Value Is String Then
                    ' Trim with the '@' array strips that character from both ends.
                    ' "@fldHideCompanyName" becomes "fldHideCompanyName" inside the brackets,
                    ' while the untrimmed name stays as the placeholder.
                    arrWhere.Add("[" & liParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & liParam.ParameterName)
                ElseIf TypeOf liParam.Value Is DBNull Then
                    ' DBNull.Value matches rows where the column is empty, using IS NULL.
                    arrWhere.Add("[" & liParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    ' Any other value that is not a String takes the "="
                    ' branch.
                    arrWhere.Add("[" & liParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & liParam.ParameterName)
                End If
            Next
            ' Join is the Visual Basic string function. Two parameters give a clause such as
            ' "WHERE [fldHideCompanyCode] = @fldHideCompanyCode AND [fldHideCompanyName] LIKE
            ' @fldHideCompanyName", and an empty list leaves the statement without a WHERE.
            If arrWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(arrWhere.ToArray, " AND ")

            ' Only column names, each with an optional ASC or DESC, pass. For example,
            ' "[fldHideCompanyName] DESC, fldHideCompanyCode" is accepted, while anything with
            ' quotes, semicolons, dashes or parentheses is rejected. Nothing and an empty string
            ' are rejected too, because the pattern needs at least one character. This check runs
            ' after the WHERE list is built, so a bad parameter name is reported before a bad
            ' sort.
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                ' The rejected text is included in the message. When strOrderBy is Nothing, the
                ' concatenation leaves only the prefix.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' ORDER BY column names cannot be supplied as SqlParameter values, so the sort text is
            ' concatenated as written, after the SortListPattern check above.
            strSQL = strSQL & " ORDER BY " & strOrderBy

            ' Disposing the command and adapter does not close scConnection. SqlDataAdapter.Fill
            ' opens a closed connection and closes it again afterwards, but leaves an already open
            ' connection open.
            Using oCmd As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' CommandTimeout is in seconds. A query running longer than 30 raises a
                ' SqlException, which the general handler wraps like any other failure.
                oCmd.CommandTimeout = 30
                ' Parameters whose value is DBNull are added too, although the IS NULL clause has
                ' no placeholder for them; the server accepts an unused parameter. A SqlParameter
                ' can belong to only one SqlParameterCollection, and disposing the command does
                ' not detach it, so the caller needs new parameter objects for each call.
                oCmd.Parameters.AddRange(aspParams)
                Using oDA As SqlDataAdapter = New SqlDataAdapter(oCmd)
                    ' A new dataset is created on every call. If Fill throws, the caller receives
                    ' the wrapped exception rather than a partly filled result.
                    GetDataSetLikeSort = New clsDsHideCompany
                    ' Rows are loaded into the dataset's table named HideCompany. When nothing
                    ' matches, that table is simply empty; the function does not return Nothing.
                    oDA.Fill(GetDataSetLikeSort, "HideCompany")
                End Using
            End Using
        Catch exp As ThreadAbortException
            ' A bare Throw keeps the ThreadAbortException and its stack trace as they are. Without
            ' this clause, the Exception handler below would wrap it in an ApplicationException.
            Throw
        Catch exp As Exception
            ' exp is passed as InnerException, so the underlying SqlException, with its error
            ' Number and details, stays reachable beneath the combined message.
            Throw New ApplicationException("clsDbHideCompany.GetDataSet: Error retrieving data from table ""HideCompany"": " & exp.Message, exp)
        End Try

    End Function

    ' Returns a dataset containing a single record, using the table's primary key
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                ByVal lngfldHideCompanyID As Int64) As clsDsHideCompany

        ' Looks up one HideCompany row by fldHideCompanyID and returns it in a new
        ' clsDsHideCompany. An ID with no row gives a dataset whose HideCompany table is empty,
        ' not Nothing and not an error.
        Try
            Dim strSQL As String

            ' The ID is compared through the @fldHideCompanyID placeholder rather than
            ' concatenated, so the statement text is the same for every ID.
            strSQL = "SELECT [fldHideCompanyID], " & _
                     "[fldHideCompanyCode], " & _
                     "[fldHideCompanyName], " & _
                     "[fldHideCompanyAddress], " & _
                     "[fldHideCompanyCity], " & _
                     "[fldHideCompanyState], " & _
                     "[fldHideCompanyPostcode], " & _
                     "[fldHideCompanyTel], " & _
                     "[fldHideCompanyFax], " & _
                     "[fldHideCompanyEmail], " & _
                     "[fldHideCompanyWeb], " & _
                     "[fldHideCompanyABN], " & _
                     "[fldHideCompanyContact1], " & _
                     "[fldHideCompanyContact2], " & _
                     "[fldHideCompanyActive], " & _
                     "[fldHideCompanyWeight1Min], " & _
                     "[fldHideCompanyWeight1Price], " & _
                     "[fldHideCompanyWeight2Min], " & _
                     "[fldHideCompanyWeight2Max], " & _
                     "[fldHideCompanyWeight2Price], " & _
                     "[fldHideCompanyWeight3Min], " & _
                     "[fldHideCompanyWeight3Max], " & _
                     "[fldHideCompanyWeight3Price], " & _
                     "[fldHideCompanyWeight4Min], " & _
                     "[fldHideCompanyWeight4Max], " & _
                     "[fldHideCompanyWeight4Price], " & _
                     "[fldHideCompanyWeight5Min], " & _
                     "[fldHideCompanyWeight5Max], " & _
                     "[fldHideCompanyWeight5Price], " & _
                     "[fldHideCompanyWeight6Min], " & _
                     "[fldHideCompanyWeight6Max], " & _
                     "[fldHideCompanyWeight6Price], " & _
                     "[fldHideCompanyWeight7Min], " & _
                     "[fldHideCompanyWeight7Max], " & _
                     "[fldHideCompanyWeight7Price], " & _
                     "[fldHideCompanyWeight8Min], " & _
                     "[fldHideCompanyWeight8Max], " & _
                     "[fldHideCompanyWeight8Price], " & _
                     "[fldHideCompanyWeight9Min], " & _
                     "[fldHideCompanyWeight9Max], " & _
                     "[fldHideCompanyWeight9Price], " & _
                     "[fldHideCompanyWeight10Min], " & _
                     "[fldHideCompanyWeight10Price] " & _
                     "FROM [HideCompany] " & _
                     "WHERE [fldHideCompanyID] = @fldHideCompanyID"

            Using oCmd As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' As in the other methods, 30 seconds is allowed before the command times out and
                ' the failure is wrapped below.
                oCmd.CommandTimeout = 30
                ' AddWithValue infers bigint from the Int64 argument, which matches the type this
                ' method accepts for the key.
                oCmd.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)
                Using oDA As SqlDataAdapter = New SqlDataAdapter(oCmd)
                    GetDataSet = New clsDsHideCompany
                    ' The result holds zero or more rows; the key comparison itself does not limit
                    ' it to one.
                    oDA.Fill(GetDataSet, "HideCompany")
                End Using
            End Using
        Catch exp As ThreadAbortException
            ' Same pass-through as the other methods, so a thread abort is never reported as a
            ' data error.
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbHideCompany.GetDataSet: Error retrieving data from table ""HideCompany"": " & exp.Message, exp)
        End Try

    End Function

    ' Returns a dataset containing a single record, using the table's primary key
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                ByVal scConnection As SqlConnection, _
                                ByVal lngfldHideCompanyID As Int64) As clsDsHideCompany

        ' Runs the same key lookup as GetDataSet but adds an ORDER BY built from strOrderBy. The
        ' sort text is checked before the SELECT is assembled, so a rejected sort throws before
        ' any command is created.
        Try
            Dim strSQL As String

            ' Nothing and any text that fails SortListPattern are both refused. OrElse stops at
            ' Nothing, so Regex.IsMatch never receives a null input, which would throw
            ' ArgumentNullException.
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The statement ends with the sort text. For example, "fldHideCompanyName DESC" gives
            ' "... WHERE [fldHideCompanyID] = @fldHideCompanyID ORDER BY fldHideCompanyName DESC".
            strSQL = "SELECT [fldHideCompanyID], " & _
                     "[fldHideCompanyCode], " & _
                     "[fldHideCompanyName], " & _
                     "[fldHideCompanyAddress], " & _
                     "[fldHideCompanyCity], " & _
                     "[fldHideCompanyState], " & _
                     "[fldHideCompanyPostcode], " & _
                     "[fldHideCompanyTel], " & _
                     "[fldHideCompanyFax], " & _
                     "[fldHideCompanyEmail], " & _
                     "[fldHideCompanyWeb], " & _
                     "[fldHideCompanyABN], " & _
                     "[fldHideCompanyContact1], " & _
                     "[fldHideCompanyContact2], " & _
                     "[fldHideCompanyActive], " & _
                     "[fldHideCompanyWeight1Min], " & _
                     "[fldHideCompanyWeight1Price], " & _
                     "[fldHideCompanyWeight2Min], " & _
                     "[fldHideCompanyWeight2Max], " & _
                     "[fldHideCompanyWeight2Price], " & _
                     "[fldHideCompanyWeight3Min], " & _
                     "[fldHideCompanyWeight3Max], " & _
                     "[fldHideCompanyWeight3Price], " & _
                     "[fldHideCompanyWeight4Min], " & _
                     "[fldHideCompanyWeight4Max], " & _
                     "[fldHideCompanyWeight4Price], " & _
                     "[fldHideCompanyWeight5Min], " & _
                     "[fldHideCompanyWeight5Max], " & _
                     "[fldHideCompanyWeight5Price], " & _
                     "[fldHideCompanyWeight6Min], " & _
                     "[fldHideCompanyWeight6Max], " & _
                     "[fldHideCompanyWeight6Price], " & _
                     "[fldHideCompanyWeight7Min], " & _
                     "[fldHideCompanyWeight7Max], " & _
                     "[fldHideCompanyWeight7Price], " & _
                     "[fldHideCompanyWeight8Min], " & _
                     "[fldHideCompanyWeight8Max], " & _
                     "[fldHideCompanyWeight8Price], " & _
                     "[fldHideCompanyWeight9Min], " & _
                     "[fldHideCompanyWeight9Max], " & _
                     "[fldHideCompanyWeight9Price], " & _
                     "[fldHideCompanyWeight10Min], " & _
                     "[fldHideCompanyWeight10Price] " & _
                     "FROM [HideCompany] " & _
                     "WHERE [fldHideCompanyID] = @fldHideCompanyID" & _
                     " ORDER BY " & strOrderBy

            Using oCmd As SqlCommand = New SqlCommand(strSQL, scConnection)
                oCmd.CommandTimeout = 30
                ' Only the key is parameterised; the sort text was already fixed into the
                ' statement above.
                oCmd.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)
                Using oDA As SqlDataAdapter = New SqlDataAdapter(oCmd)
                    GetDataSetSort = New clsDsHideCompany
                    ' An ID with no row returns an empty HideCompany table, just as in GetDataSet.
                    oDA.Fill(GetDataSetSort, "HideCompany")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbHideCompany.GetDataSet: Error retrieving data from table ""HideCompany"": " & exp.Message, exp)
        End Try

    End Function

    ' Returns a dataset containing a single record, using the table's primary key
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                ByVal lngfldHideCompanyID As Int64) As clsDsHideCompany

        ' Produces the same query and result as GetDataSet; only the method name in the error
        ' message differs. An Int64 argument selects this overload. A call that passes
        ' SqlParameter objects, or nothing after the connection, resolves to the ParamArray
        ' overload below.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldHideCompanyID], " & _
                     "[fldHideCompanyCode], " & _
                     "[fldHideCompanyName], " & _
                     "[fldHideCompanyAddress], " & _
                     "[fldHideCompanyCity], " & _
                     "[fldHideCompanyState], " & _
                     "[fldHideCompanyPostcode], " & _
                     "[fldHideCompanyTel], " & _
                     "[fldHideCompanyFax], " & _
                     "[fldHideCompanyEmail], " & _
                     "[fldHideCompanyWeb], " & _
                     "[fldHideCompanyABN], " & _
                     "[fldHideCompanyContact1], " & _
                     "[fldHideCompanyContact2], " & _
                     "[fldHideCompanyActive], " & _
                     "[fldHideCompanyWeight1Min], " & _
                     "[fldHideCompanyWeight1Price], " & _
                     "[fldHideCompanyWeight2Min], " & _
                     "[fldHideCompanyWeight2Max], " & _
                     "[fldHideCompanyWeight2Price], " & _
                     "[fldHideCompanyWeight3Min], " & _
                     "[fldHideCompanyWeight3Max], " & _
                     "[fldHideCompanyWeight3Price], " & _
                     "[fldHideCompanyWeight4Min], " & _
                     "[fldHideCompanyWeight4Max], " & _
                     "[fldHideCompanyWeight4Price], " & _
                     "[fldHideCompanyWeight5Min], " & _
                     "[fldHideCompanyWeight5Max], " & _
                     "[fldHideCompanyWeight5Price], " & _
                     "[fldHideCompanyWeight6Min], " & _
                     "[fldHideCompanyWeight6Max], " & _
                     "[fldHideCompanyWeight6Price], " & _
                     "[fldHideCompanyWeight7Min], " & _
                     "[fldHideCompanyWeight7Max], " & _
                     "[fldHideCompanyWeight7Price], " & _
                     "[fldHideCompanyWeight8Min], " & _
                     "[fldHideCompanyWeight8Max], " & _
                     "[fldHideCompanyWeight8Price], " & _
                     "[fldHideCompanyWeight9Min], " & _
                     "[fldHideCompanyWeight9Max], " & _
                     "[fldHideCompanyWeight9Price], " & _
                     "[fldHideCompanyWeight10Min], " & _
                     "[fldHideCompanyWeight10Price] " & _
                     "FROM [HideCompany] " & _
                     "WHERE [fldHideCompanyID] = @fldHideCompanyID"

            Using oCmd As SqlCommand = New SqlCommand(strSQL, scConnection)
                oCmd.CommandTimeout = 30
                ' The long key is bound through the placeholder, as in the other key lookups.
                oCmd.Parameters.AddWithValue("@fldHideCompanyID", lngfldHideCompanyID)
                Using oDA As SqlDataAdapter = New SqlDataAdapter(oCmd)
                    GetRecord = New clsDsHideCompany
                    ' Zero or more rows are loaded; no row for the ID leaves the table empty.
                    oDA.Fill(GetRecord, "HideCompany")
                End Using
            End Using
        Catch exp As ThreadAbortException
            ' Passed through unwrapped, like in the sibling methods.
            Throw
        Catch exp As Exception
            ' Errors from this overload and from the ParamArray overload carry the same prefix, so
            ' the message alone does not tell them apart.
            Throw New ApplicationException("clsDbHideCompany.GetRecord: Error retrieving data from table ""HideCompany"": " & exp.Message, exp)
        End Try

    End Function

    ' Returns a dataset containing 0 or more records, according to the parameter list
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsHideCompany
        ' Filters with = and IS NULL only. Unlike GetRecordLike, a String value here is compared
        ' exactly, so "Ac%" matches only a value that literally contains the percent sign. With no
        ' parameters, every row in the table is returned.
        Try
            Dim strSQL As String
            Dim liParam As SqlParameter

            ' Get all fields into array with correct delimiting
            Dim arrWhere As New List(Of String)
            strSQL = "SELECT [fldHideCompanyID], " & _
                     "[fldHideCompanyCode], " & _
                     "[fldHideCompanyName], " & _
                     "[fldHideCompanyAddress], " & _
                     "[fldHideCompanyCity], " & _
                     "[fldHideCompanyState], " & _
                     "[fldHideCompanyPostcode], " & _
                     "[fldHideCompanyTel], " & _
                     "[fldHideCompanyFax], " & _
                     "[fldHideCompanyEmail], " & _
                     "[fldHideCompanyWeb], " & _
                     "[fldHideCompanyABN], " & _
                     "[fldHideCompanyContact1], " & _
                     "[fldHideCompanyContact2], " & _
                     "[fldHideCompanyActive], " & _
                     "[fldHideCompanyWeight1Min], " & _
                     "[fldHideCompanyWeight1Price], " & _
                     "[fldHideCompanyWeight2Min], " & _
                     "[fldHideCompanyWeight2Max], " & _
                     "[fldHideCompanyWeight2Price], " & _
                     "[fldHideCompanyWeight3Min], " & _
                     "[fldHideCompanyWeight3Max], " & _
                     "[fldHideCompanyWeight3Price], " & _
                     "[fldHideCompanyWeight4Min], " & _
                     "[fldHideCompanyWeight4Max], " & _
                     "[fldHideCompanyWeight4Price], " & _
                     "[fldHideCompanyWeight5Min], " & _
                     "[fldHideCompanyWeight5Max], " & _
                     "[fldHideCompanyWeight5Price], " & _
                     "[fldHideCompanyWeight6Min], " & _
                     "[fldHideCompanyWeight6Max], " & _
                     "[fldHideCompanyWeight6Price], " & _
                     "[fldHideCompanyWeight7Min], " & _
                     "[fldHideCompanyWeight7Max], " & _
                     "[fldHideCompanyWeight7Price], " & _
                     "[fldHideCompanyWeight8Min], " & _
                     "[fldHideCompanyWeight8Max], " & _
                     "[fldHideCompanyWeight8Price], " & _
                     "[fldHideCompanyWeight9Min], " & _
                     "[fldHideCompanyWeight9Max], " & _
                     "[fldHideCompanyWeight9Price], " & _
                     "[fldHideCompanyWeight10Min], " & _
                     "[fldHideCompanyWeight10Price] " & _
                     "FROM [HideCompany]"

            For Each liParam In aspParams
                ' The same leading-'@' rule applies, so a bare column name cannot turn the
                ' condition into a comparison of a column with itself.
                If Not liParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & liParam.ParameterName)
                End If
                ' Only DBNull.Value produces IS NULL. A Value of Nothing is neither DBNull nor a
                ' special case, so it takes the = branch below.
                If TypeOf liParam.Value Is DBNull Then
                    arrWhere.Add("[" & liParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    ' For example, @fldHideCompanyActive set to True becomes
                    ' "[fldHideCompanyActive] = @fldHideCompanyActive".
                    arrWhere.Add("[" & liParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & liParam.ParameterName)
                End If
            Next
            ' Conditions can only narrow the result, because they are joined with AND; no OR
            ' filtering is possible through this method.
            If arrWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(arrWhere.ToArray, " AND ")

            Using oCmd As SqlCommand = New SqlCommand(strSQL, scConnection)
                oCmd.CommandTimeout = 30
                ' The same one-collection rule for SqlParameter objects applies here, so
                ' parameters from an earlier call cannot be passed again.
                oCmd.Parameters.AddRange(aspParams)
                Using oDA As SqlDataAdapter = New SqlDataAdapter(oCmd)
                    GetRecord = New clsDsHideCompany
                    ' The rows come back in whatever order the server returns them, because this
                    ' query has no ORDER BY.
                    oDA.Fill(GetRecord, "HideCompany")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            ' The cause stays available as InnerException.
            Throw New ApplicationException("clsDbHideCompany.GetRecord: Error retrieving data from table ""HideCompany"": " & exp.Message, exp)
        End Try

    End Function

    ' Returns a dataset containing 0 or more records, according to the parameter list
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsHideCompany
        ' Applies the same filter rules as GetDataSetLikeSort but without a sort, so rows come
        ' back in whatever order the server returns them.
        Try
            Dim strSQL As String
            Dim liParam As SqlParameter

            ' Get all fields into array with correct delimiting
            Dim arrWhere As New List(Of String)
            strSQL = "SELECT [fldHideCompanyID], " & _
                     "[fldHideCompanyCode], " & _
                     "[fldHideCompanyName], " & _
                     "[fldHideCompanyAddress], " & _
                     "[fldHideCompanyCity], " & _
                     "[fldHideCompanyState], " & _
                     "[fldHideCompanyPostcode], " & _
                     "[fldHideCompanyTel], " & _
                     "[fldHideCompanyFax], " & _
                     "[fldHideCompanyEmail], " & _
                     "[fldHideCompanyWeb], " & _
                     "[fldHideCompanyABN], " & _
                     "[fldHideCompanyContact1], " & _
                     "[fldHideCompanyContact2], " & _
                     "[fldHideCompanyActive], " & _
                     "[fldHideCompanyWeight1Min], " & _
                     "[fldHideCompanyWeight1Price], " & _
                     "[fldHideCompanyWeight2Min], " & _
                     "[fldHideCompanyWeight2Max], " & _
                     "[fldHideCompanyWeight2Price], " & _
                     "[fldHideCompanyWeight3Min], " & _
                     "[fldHideCompanyWeight3Max], " & _
                     "[fldHideCompanyWeight3Price], " & _
                     "[fldHideCompanyWeight4Min], " & _
                     "[fldHideCompanyWeight4Max], " & _
                     "[fldHideCompanyWeight4Price], " & _
                     "[fldHideCompanyWeight5Min], " & _
                     "[fldHideCompanyWeight5Max], " & _
                     "[fldHideCompanyWeight5Price], " & _
                     "[fldHideCompanyWeight6Min], " & _
                     "[fldHideCompanyWeight6Max], " & _
                     "[fldHideCompanyWeight6Price], " & _
                     "[fldHideCompanyWeight7Min], " & _
                     "[fldHideCompanyWeight7Max], " & _
                     "[fldHideCompanyWeight7Price], " & _
                     "[fldHideCompanyWeight8Min], " & _
                     "[fldHideCompanyWeight8Max], " & _
                     "[fldHideCompanyWeight8Price], " & _
                     "[fldHideCompanyWeight9Min], " & _
                     "[fldHideCompanyWeight9Max], " & _
                     "[fldHideCompanyWeight9Price], " & _
                     "[fldHideCompanyWeight10Min], " & _
                     "[fldHideCompanyWeight10Price] " & _
                     "FROM [HideCompany]"

            For Each liParam In aspParams
                ' A missing '@' is reported before any SQL is built.
                If Not liParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & liParam.ParameterName)
                End If
                ' A String value is a LIKE pattern. "%Farm%" matches the text anywhere in the
                ' column, and a value with no wildcard behaves like an equality test.
                If TypeOf liParam.Value Is String Then
                    arrWhere.Add("[" & liParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & liParam.ParameterName)
                ElseIf TypeOf liParam.Value Is DBNull Then
                    ' DBNull.Value selects rows where this column holds NULL.
                    arrWhere.Add("[" & liParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    ' Numbers, booleans and dates are compared exactly with =.
                    arrWhere.Add("[" & liParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & liParam.ParameterName)
                End If
            Next
            ' The conditions are joined with AND, so every parameter must match for a row to be
            ' returned.
            If arrWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(arrWhere.ToArray, " AND ")

            Using oCmd As SqlCommand = New SqlCommand(strSQL, scConnection)
                oCmd.CommandTimeout = 30
                ' These must be new parameter objects, as in the other filtered methods.
                oCmd.Parameters.AddRange(aspParams)
                Using oDA As SqlDataAdapter = New SqlDataAdapter(oCmd)
                    GetRecordLike = New clsDsHideCompany
                    ' No matching rows leaves the HideCompany table empty rather than returning
                    ' Nothing.
                    oDA.Fill(GetRecordLike, "HideCompany")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            ' The wrapped error carries the database message and keeps exp as its inner exception.
            Throw New ApplicationException("clsDbHideCompany.GetRecord: Error retrieving data from table ""HideCompany"": " & exp.Message, exp)
        End Try

    End Function

    ' Returns a datarow containing the first record in the table
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbHideCompany.clsDrHideCompany
        ' Starting from Nothing means the function returns Nothing when the table has no rows, so
        ' callers must test for Nothing before reading fields.
        GetDataRow = Nothing
        ' Runs the unfiltered query inside stTransaction and returns only the first row loaded.
        ' The query has no ORDER BY, so which row comes first is up to the server.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldHideCompanyID], " & _
                     "[fldHideCompanyCode], " & _
                     "[fldHideCompanyName], " & _
                     "[fldHideCompanyAddress], " & _
                     "[fldHideCompanyCity], " & _
                     "[fldHideCompanyState], " & _
                     "[fldHideCompanyPostcode], " & _
                     "[fldHideCompanyTel], " & _
                     "[fldHideCompanyFax], " & _
                     "[fldHideCompanyEmail], " & _
                     "[fldHideCompanyWeb], " & _
                     "[fldHideCompanyABN], " & _
                     "[fldHideCompanyContact1], " & _
                     "[fldHideCompanyContact2], " & _
                     "[fldHideCompanyActive], " & _
                     "[fldHideCompanyWeight1Min], " & _
                     "[fldHideCompanyWeight1Price], " & _
                     "[fldHideCompanyWeight2Min], " & _
                     "[fldHideCompanyWeight2Max], " & _
                     "[fldHideCompanyWeight2Price], " & _
                     "[fldHideCompanyWeight3Min], " & _
                     "[fldHideCompanyWeight3Max], " & _
                     "[fldHideCompanyWeight3Price], " & _
                     "[fldHideCompanyWeight4Min], " & _
                     "[fldHideCompanyWeight4Max], " & _
                     "[fldHideCompanyWeight4Price], " & _
                     "[fldHideCompanyWeight5Min], " & _
                     "[fldHideCompanyWeight5Max], " & _
                     "[fldHideCompanyWeight5Price], " & _
                     "[fldHideCompanyWeight6Min], " & _
                     "[fldHideCompanyWeight6Max], " & _
                     "[fldHideCompanyWeight6Price], " & _
                     "[fldHideCompanyWeight7Min], " & _
                     "[fldHideCompanyWeight7Max], " & _
                     "[fldHideCompanyWeight7Price], " & _
                     "[fldHideCompanyWeight8Min], " & _
                     "[fldHideCompanyWeight8Max], " & _
                     "[fldHideCompanyWeight8Price], " & _
                     "[fldHideCompanyWeight9Min], " & _
                     "[fldHideCompanyWeight9Max], " & _
                     "[fldHideCompanyWeight9Price], " & _
                     "[fldHideCompanyWeight10Min], " & _
                     "[fldHideCompanyWeight10Price] " & _
                     "FROM [HideCompany]"

            ' Passing stTransaction enlists the command in the caller's transaction. When
            ' scConnection has a pending local transaction, SqlCommand refuses to execute unless
            ' that transaction is attached, which is why these row methods take one. Nothing may
            ' be passed when the connection has no open transaction.
            Using oCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                oCmd.CommandTimeout = 30
                Using oDa As SqlDataAdapter = New SqlDataAdapter(oCmd)
                    ' The rows go into a standalone typed table rather than a dataset. Every row
                    ' of the table is read, even though only one is returned.
                    Using odt As clsDbHideCompany.clsDtHideCompany = New clsDbHideCompany.clsDtHideCompany
                        oDa.Fill(odt)
                        ' An empty table leaves the return value as Nothing, set at the start of
                        ' the method.
                        If (odt.Rows.Count > 0) Then
                            ' The cast relies on the typed table producing clsDrHideCompany rows.
                            ' The returned row stays linked to odt, which holds its column
                            ' definitions.
                            GetDataRow = CType(odt.Rows(0), clsDbHideCompany.clsDrHideCompany)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As ThreadAbortException
            ' The thread abort is rethrown as is.
            Throw
        Catch exp As Exception
            ' Failures, including a failed cast, are wrapped with this method's name.
            Throw New ApplicationException("clsDbHideCompany.GetDataRow: Error retrieving data from table ""HideCompany"": " & exp.Message, exp)
        End Try

    End Function

    ' Returns a datarow containing the first record matching the parameters
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbHideCompany.clsDrHideCompany
        ' Nothing is returned when no row matches the parameters.
        GetDataRow = Nothing
        ' Builds the same = and IS NULL filter as GetRecord, but runs it inside the caller's
        ' transaction and returns the first matching row. With an empty parameter list it runs the
        ' unfiltered query, like the two-argument overload, which VB chooses for calls that pass
        ' no parameters.
        Try
            Dim strSQL As String
            Dim liParam As SqlParameter

            ' Get all fields into array with correct delimiting
            Dim arrWhere As New List(Of String)
            strSQL = "SELECT [fldHideCompanyID], " & _
                     "[fldHideCompanyCode], " & _
                     "[fldHideCompanyName], " & _
                     "[fldHideCompanyAddress], " & _
                     "[fldHideCompanyCity], " & _
                     "[fldHideCompanyState], " & _
                     "[fldHideCompanyPostcode], " & _
                     "[fldHideCompanyTel], " & _
                     "[fldHideCompanyFax], " & _
                     "[fldHideCompanyEmail], " & _
                     "[fldHideCompanyWeb], " & _
                     "[fldHideCompanyABN], " & _
                     "[fldHideCompanyContact1], " & _
                     "[fldHideCompanyContact2], " & _
                     "[fldHideCompanyActive], " & _
                     "[fldHideCompanyWeight1Min], " & _
                     "[fldHideCompanyWeight1Price], " & _
                     "[fldHideCompanyWeight2Min], " & _
                     "[fldHideCompanyWeight2Max], " & _
                     "[fldHideCompanyWeight2Price], " & _
                     "[fldHideCompanyWeight3Min], " & _
                     "[fldHideCompanyWeight3Max], " & _
                     "[fldHideCompanyWeight3Price], " & _
                     "[fldHideCompanyWeight4Min], " & _
                     "[fldHideCompanyWeight4Max], " & _
                     "[fldHideCompanyWeight4Price], " & _
                     "[fldHideCompanyWeight5Min], " & _
                     "[fldHideCompanyWeight5Max], " & _
                     "[fldHideCompanyWeight5Price], " & _
                     "[fldHideCompanyWeight6Min], " & _
                     "[fldHideCompanyWeight6Max], " & _
                     "[fldHideCompanyWeight6Price], " & _
                     "[fldHideCompanyWeight7Min], " & _
                     "[fldHideCompanyWeight7Max], " & _
                     "[fldHideCompanyWeight7Price], " & _
                     "[fldHideCompanyWeight8Min], " & _
                     "[fldHideCompanyWeight8Max], " & _
                     "[fldHideCompanyWeight8Price], " & _
                     "[fldHideCompanyWeight9Min], " & _
                     "[fldHideCompanyWeight9Max], " & _
                     "[fldHideCompanyWeight9Price], " & _
                     "[fldHideCompanyWeight10Min], " & _
                     "[fldHideCompanyWeight10Price] " & _
                     "FROM [HideCompany]"

            For Each liParam In aspParams
                If Not liParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & liParam.ParameterName)
                End If
                ' DBNull.Value becomes IS NULL. Any other value, including a String, uses = below.
                If TypeOf liParam.Value Is DBNull Then
                    arrWhere.Add("[" & liParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    ' A String such as "Ac%" is matched exactly here; GetDataRowLike is the
                    ' variant that treats it as a pattern.
                    arrWhere.Add("[" & liParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & liParam.ParameterName)
                End If
            Next
            ' Several parameters are combined with AND, so the returned row satisfies all of them.
            If arrWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(arrWhere.ToArray, " AND ")

            ' The command joins stTransaction, so it sees uncommitted changes made earlier in the
            ' same transaction.
            Using oCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                oCmd.CommandTimeout = 30
                ' Each call needs new parameter objects, because a parameter can belong to only
                ' one command's collection.
                oCmd.Parameters.AddRange(aspParams)
                Using oDa As SqlDataAdapter = New SqlDataAdapter(oCmd)
                    Using odt As clsDbHideCompany.clsDtHideCompany = New clsDbHideCompany.clsDtHideCompany
                        ' All matching rows are loaded, but only the first is kept.
                        oDa.Fill(odt)
                        If (odt.Rows.Count > 0) Then
                            ' When several rows match, the one returned is not fixed, because
                            ' there is no ORDER BY.
                            GetDataRow = CType(odt.Rows(0), clsDbHideCompany.clsDrHideCompany)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbHideCompany.GetDataRow: Error retrieving data from table ""HideCompany"": " & exp.Message, exp)
        End Try

    End Function

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbHideCompany.clsDrHideCompany
        ' Stays Nothing when the filter matches no rows.
        GetDataRowLike = Nothing
        ' Parameter-name errors raised inside this Try reach the caller wrapped by the general
        ' handler.
        Try
            Dim strSQL As String
            Dim liParam As SqlParameter

            ' Get all fields into array with correct delimiting
            Dim arrWhere As New List(Of String)
            strSQL = "SELECT [fldHideCompanyID], " & _
                     "[fldHideCompanyCode], " & _
                     "[fldHideCompanyName], " & _
                     "[fldHideCompanyAddress], " & _
                     "[fldHideCompanyCity], " & _
                     "[fldHideCompanyState], " & _
                     "[fldHideCompanyPostcode], " & _
                     "[fldHideCompanyTel], " & _
                     "[fldHideCompanyFax], " & _
                     "[fldHideCompanyEmail], " & _
                     "[fldHideCompanyWeb], " & _
                     "[fldHideCompanyABN], " & _
                     "[fldHideCompanyContact1], " & _
                     "[fldHideCompanyContact2], " & _
                     "[fldHideCompanyActive], " & _
                     "[fldHideCompanyWeight1Min], " & _
                     "[fldHideCompanyWeight1Price], " & _
                     "[fldHideCompanyWeight2Min], " & _
                     "[fldHideCompanyWeight2Max], " & _
                     "[fldHideCompanyWeight2Price], " & _
                     "[fldHideCompanyWeight3Min], " & _
                     "[fldHideCompanyWeight3Max], " & _
                     "[fldHideCompanyWeight3Price], " & _
                     "[fldHideCompanyWeight4Min], " & _
                     "[fldHideCompanyWeight4Max], " & _
                     "[fldHideCompanyWeight4Price], " & _
                     "[fldHideCompanyWeight5Min], " & _
                     "[fldHideCompanyWeight5Max], " & _
                     "[fldHideCompanyWeight5Price], " & _
                     "[fldHideCompanyWeight6Min], " & _
                     "[fldHideCompanyWeight6Max], " & _
                     "[fldHideCompanyWeight6Price], " & _
                     "[fldHideCompanyWeight7Min], " & _
                     "[fldHideCompanyWeight7Max], " & _
                     "[fldHideCompanyWeight7Price], " & _
                     "[fldHideCompanyWeight8Min], " & _
                     "[fldHideCompanyWeight8Max], " & _
                     "[fldHideCompanyWeight8Price], " & _
                     "[fldHideCompanyWeight9Min], " & _
                     "[fldHideCompanyWeight9Max], " & _
                     "[fldHideCompanyWeight9Price], " & _
                     "[fldHideCompanyWeight10Min], " & _
                     "[fldHideCompanyWeight10Price] " & _
                     "FROM [HideCompany]"

            For Each liParam In aspParams
                If Not liParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & liParam.ParameterName)
                End If
                ' Branch order matters only for readability: a String value can never also be
                ' DBNull.
                If TypeOf liParam.Value Is String Then
                    arrWhere.Add("[" & liParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & liParam.ParameterName)
                ElseIf TypeOf liParam.Value Is DBNull Then
                    arrWhere.Add("[" & liParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    arrWhere.Add("[" & liParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & liParam.ParameterName)
                End If
            Next
            ' An empty parameter list leaves the statement unfiltered, so the first row of the
            ' whole table is returned.
            If arrWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(arrWhere.ToArray, " AND ")

            ' The transaction must belong to scConnection; SqlCommand rejects a transaction from
            ' another connection when it executes.
            Using oCmd As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                oCmd.CommandTimeout = 30
                oCmd.Parameters.AddRange(aspParams)
                Using oDa As SqlDataAdapter = New SqlDataAdapter(oCmd)
                    Using odt As clsDbHideCompany.clsDtHideCompany = New clsDbHideCompany.clsDtHideCompany
                        ' Fill loads every matching row into odt before the first one is picked.
                        oDa.Fill(odt)
                        If (odt.Rows.Count > 0) Then
                            ' The cast expects the typed table to produce clsDrHideCompany rows,
                            ' as in GetDataRow.
                            GetDataRowLike = CType(odt.Rows(0), clsDbHideCompany.clsDrHideCompany)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As ThreadAbortException
            ' The thread abort is passed on unchanged.
            Throw
        Catch exp As Exception
            ' Errors from this method carry the GetDataRow prefix in their message.
            Throw New ApplicationException("clsDbHideCompany.GetDataRow: Error retrieving data from table ""HideCompany"": " & exp.Message, exp)
        End Try

    End Function

#End Region

End Class
