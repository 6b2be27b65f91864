' Reads rows of the PricingOtherData table into a typed dataset, a typed data table or a single
' typed row, all built from the same six-column SELECT. Rows can be filtered by an exact
' five-column key, or by SqlParameters whose names become column names in equality or LIKE
' conditions, and some methods add a validated ORDER BY. GetRecord methods open and close their
' own connection from modGlobals.Connection.PcsConnectionString. GetDataRow and GetDataTable
' methods run on a connection the caller passes in and owns. Any failure except
' ThreadAbortException is rethrown as ApplicationException, with the original kept as
' InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPricingOtherData

#Region "Get Records (Row) Methods"

    ''' <summary>
    ''' Looks up rows by the five key columns on a new connection. Each column is compared with "=",
    ''' so a row matches only if all five values are exactly equal. The returned dataset is not
    ''' disposed here, so the caller owns it; its PricingOtherData table is empty when nothing
    ''' matches.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Int32, ByVal intfldPricingOtherMaxFat As Int32, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal) As clsDsPricingOtherData
        Try
            Dim strSql As String = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData] WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"

            ' The connection lives only for this call. Leaving the Using block disposes it even
            ' when Fill throws, so the explicit Close further down runs only on the success path.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    ' Thirty seconds per command; a slower query raises a SqlException that the
                    ' outer Catch wraps.
                    scCommand.CommandTimeout = 30


                    ' AddWithValue infers the SQL type from the .NET type: String for the code,
                    ' Int32 for the fat limits and Decimal for the weight limits.
                    scCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)

                    scCommand.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)

                    scCommand.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)

                    scCommand.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)

                    scCommand.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)


                    Using scAdapter As New SqlDataAdapter(scCommand)
                        Dim dsPricingOtherData As New clsDsPricingOtherData
                        ' Filling under the name "PricingOtherData" puts the rows into the
                        ' dataset's table of that name rather than a default-named table.
                        scAdapter.Fill(dsPricingOtherData, "PricingOtherData")

                        ' Assigning to the function name sets the return value; it is returned
                        ' once the Using blocks unwind.
                        GetRecord = dsPricingOtherData
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'No processing needed
            Throw
        Catch Exp As Exception
            ' The wrapper keeps Exp as InnerException and prefixes its message. For example, a
            ' timeout message becomes "clsDbPricingOtherData.GetRecord: Error retrieving data from
            ' table "PricingOtherData": " followed by the original text.
            Throw New ApplicationException("clsDbPricingOtherData.GetRecord: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
        End Try
    End Function
    ''' <summary>
    ''' Builds a WHERE clause from the names of the parameters passed in, so each parameter name
    ''' must equal a column name with a leading '@'. With no parameters there is no WHERE and every
    ''' row is returned.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOtherData
        Try
            Dim acWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            For Each spParam As SqlParameter In aspParams
                ' This check runs inside the Try, so the ApplicationException is caught by the
                ' generic Catch below and reaches the caller wrapped a second time, under the
                ' GetRecord prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim removes '@' from both ends of the name for the column part, while the
                ' placeholder keeps the full name. "@fldPricingOtherMinFat" gives
                ' "[fldPricingOtherMinFat] = @fldPricingOtherMinFat".
                acWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Conditions are joined with AND in the order the parameters were passed. Passing
            ' "@fldPricingOtherCode" and "@fldPricingOtherMaxFat" yields "WHERE
            ' [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMaxFat] =
            ' @fldPricingOtherMaxFat".
            If acWhere.Count > 0 Then
                strSql &= " WHERE " & Join(acWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's SqlParameter objects go straight into this command. One that
                    ' already belongs to another command's collection makes AddRange throw, and
                    ' that error is wrapped like any other.
                    scCommand.Parameters.AddRange(aspParams)


                    Using scAdapter As New SqlDataAdapter(scCommand)
                        Dim dsPricingOtherData As New clsDsPricingOtherData
                        scAdapter.Fill(dsPricingOtherData, "PricingOtherData")

                        GetRecord = dsPricingOtherData
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'No processing needed
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbPricingOtherData.GetRecord: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
        End Try
    End Function
    ''' <summary>
    ''' Same as the parameter-array GetRecord, except that parameters holding a String are compared
    ''' with LIKE, so the caller controls wildcards. A value of "A%" matches every code starting
    ''' with A, while "A" matches only "A" exactly.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOtherData
        Try
            Dim acWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The operator is chosen by the runtime type of Value. Nothing or DBNull.Value is
                ' not a String, so it gets "=", and under SQL Server's default ANSI_NULLS setting
                ' "= NULL" matches no rows.
                If TypeOf spParam.Value Is String Then
                    acWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)

                Else
                    ' Numeric and other non-string values keep exact equality even in the LIKE
                    ' variant.
                    acWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If acWhere.Count > 0 Then
                strSql &= " WHERE " & Join(acWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)


                    Using scAdapter As New SqlDataAdapter(scCommand)
                        Dim dsPricingOtherData As New clsDsPricingOtherData
                        scAdapter.Fill(dsPricingOtherData, "PricingOtherData")

                        GetRecordLike = dsPricingOtherData
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'No processing needed
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbPricingOtherData.GetRecord: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
        End Try
    End Function

#End Region


#Region "Get DataRow Methods"


    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing if it is empty. There is no ORDER BY,
    ''' so the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrPricingOtherData
        Dim drData As clsDrPricingOtherData = Nothing

        Try

            Dim strSql As String = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            ' The caller's connection is used as it is. SqlDataAdapter.Fill opens a closed
            ' connection and closes it again, but leaves an already open one open, so the caller
            ' keeps responsibility for it.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using scAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsDtPricingOtherData
                        ' The table is filled directly rather than through a dataset; the Using
                        ' disposes the table object when the block ends.
                        scAdapter.Fill(dtData)
                        ' The cast assumes the typed table produces rows of type
                        ' clsDrPricingOtherData. With zero rows drData stays Nothing, which is
                        ' what callers get for "not found".
                        If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDrPricingOtherData)
                    End Using
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'No processing needed
            Throw
        Catch Exp As Exception

            Throw New ApplicationException("clsDbPricingOtherData.GetDataRow: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
        End Try

        ' Reached only when no exception was thrown; every error path leaves through a Throw in
        ' the Catch blocks.
        Return drData
    End Function
    ''' <summary>
    ''' Filters with "=" on each parameter, built the same way as in the parameter-array GetRecord,
    ''' then keeps only the first matching row. Other matches are dropped without notice, and with
    ''' no parameters the first row of the whole table comes back.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrPricingOtherData
        Dim drData As clsDrPricingOtherData = Nothing

        Try
            Dim acWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A name such as "@fldPricingOtherPenalty" produces "[fldPricingOtherPenalty] =
                ' @fldPricingOtherPenalty". A name that is not a column fails on the server, and
                ' that error is wrapped below.
                acWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If acWhere.Count > 0 Then
                strSql &= " WHERE " & Join(acWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' These parameters belong to this command's collection from here on.
                scCommand.Parameters.AddRange(aspParams)

                Using scAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsDtPricingOtherData
                        scAdapter.Fill(dtData)
                        ' Which of several matching rows ends up first is up to the server,
                        ' because no ORDER BY is added.
                        If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDrPricingOtherData)
                    End Using
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'No processing needed
            Throw
        Catch Exp As Exception

            Throw New ApplicationException("clsDbPricingOtherData.GetDataRow: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
        End Try

        Return drData
    End Function
    ''' <summary>
    ''' LIKE for String values and "=" for all others, then only the first matching row is kept, or
    ''' Nothing when none match. Its error message uses the GetDataRow prefix.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrPricingOtherData
        Dim drData As clsDrPricingOtherData = Nothing

        Try
            Dim acWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Passing "%" as a string value matches every non-NULL value in that column.
                If TypeOf spParam.Value Is String Then
                    acWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)

                Else
                    acWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If acWhere.Count > 0 Then
                strSql &= " WHERE " & Join(acWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using scAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsDtPricingOtherData
                        scAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDrPricingOtherData)
                    End Using
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'No processing needed
            Throw
        Catch Exp As Exception

            Throw New ApplicationException("clsDbPricingOtherData.GetDataRow: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
        End Try

        Return drData
    End Function
    ''' <summary>
    ''' Exact lookup by the five key columns on the caller's connection. It returns the first
    ''' matching row, or Nothing when none matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal strfldPricingOtherCode As String, ByVal intfldPricingOtherMinFat As Int32, ByVal intfldPricingOtherMaxFat As Int32, ByVal decfldPricingOtherMinWeight As Decimal, ByVal decfldPricingOtherMaxWeight As Decimal) As clsDrPricingOtherData
        Dim drData As clsDrPricingOtherData = Nothing

        Try

            ' The key values go in as named parameters, so quotes or wildcard characters in the
            ' code string are compared literally.
            Dim strSql As String = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData] WHERE [fldPricingOtherCode] = @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)

                scCommand.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)

                scCommand.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)

                scCommand.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)

                scCommand.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)

                Using scAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsDtPricingOtherData
                        scAdapter.Fill(dtData)
                        ' If more than one row shares the five key values, only the first one
                        ' returned by the server is kept.
                        If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDrPricingOtherData)
                    End Using
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'No processing needed
            Throw
        Catch Exp As Exception

            Throw New ApplicationException("clsDbPricingOtherData.GetDataRow: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
        End Try

        Return drData
    End Function


#End Region

#Region "Get DataTable Methods"


    ''' <summary>
    ''' Returns every row as a typed table that the caller owns and should dispose. The table is
    ''' empty when PricingOtherData has no rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtPricingOtherData
        Try

            Dim strSql As String = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using scAdapter As New SqlDataAdapter(scCommand)
                    Dim dtPricingOtherData As New clsDtPricingOtherData
                    scAdapter.Fill(dtPricingOtherData)

                    ' The table is not in a Using block here, unlike the GetDataRow methods,
                    ' because it is the value handed back.
                    GetDataTable = dtPricingOtherData
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'No processing needed
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
        End Try
    End Function


    ''' <summary>
    ''' The sort string is not a parameter but is spliced into the SQL text, which is why it has to
    ''' pass SortListOrBlankPattern first. Its error message carries the GetDataTable prefix.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtPricingOtherData
        Try
            ' Allows only column names, each with an optional ASC or DESC.
            ' "[fldPricingOtherCode], fldPricingOtherMinFat DESC" passes, but anything with
            ' quotes, dashes or parentheses is refused. Nothing makes IsMatch throw. Both
            ' failures end up wrapped in ApplicationException.
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' Thrown inside the Try, so the caller gets it wrapped in a second
                ' ApplicationException whose message holds both texts.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' OrderByTerm turns the validated text into the ORDER BY term, and nothing is appended
            ' after it.
            Dim strSql As String = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30

                Using scAdapter As New SqlDataAdapter(scCommand)
                    Dim dtPricingOtherData As New clsDtPricingOtherData
                    scAdapter.Fill(dtPricingOtherData)

                    GetDataTableSort = dtPricingOtherData
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'No processing needed
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
        End Try
    End Function
    ''' <summary>
    ''' Equality filter from the parameter names, returning all matching rows as a typed table. It
    ''' is empty when nothing matches, and it holds the whole table when no parameters are given.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPricingOtherData
        Try
            Dim acWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                acWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE clause is added only when at least one parameter was passed, so an empty
            ' parameter array leaves a plain SELECT.
            If acWhere.Count > 0 Then
                strSql &= " WHERE " & Join(acWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using scAdapter As New SqlDataAdapter(scCommand)
                    Dim dtPricingOtherData As New clsDtPricingOtherData
                    scAdapter.Fill(dtPricingOtherData)

                    GetDataTable = dtPricingOtherData
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'No processing needed
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter with a sort. Parameter names are checked before the sort text,
    ''' so when both are bad the error reports the missing '@'.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPricingOtherData
        Try
            Dim acWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                acWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If acWhere.Count > 0 Then
                strSql &= " WHERE " & Join(acWhere.ToArray, " AND ")
            End If
            ' The validation comes after the WHERE is built but before anything reaches the
            ' database, so a rejected sort costs no query.
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' ORDER BY must follow WHERE in the statement, which is why it is appended last.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using scAdapter As New SqlDataAdapter(scCommand)
                    Dim dtPricingOtherData As New clsDtPricingOtherData
                    scAdapter.Fill(dtPricingOtherData)

                    GetDataTableSort = dtPricingOtherData
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'No processing needed
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' LIKE for String parameter values and "=" for others, returning all matches as a typed table
    ''' owned by the caller.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPricingOtherData
        Try
            Dim acWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' With "@fldPricingOtherCode" = "B_" and "@fldPricingOtherMinFat" = 4, this yields
                ' "WHERE [fldPricingOtherCode] LIKE @fldPricingOtherCode AND
                ' [fldPricingOtherMinFat] = @fldPricingOtherMinFat". That matches two-character
                ' codes starting with B whose minimum fat is 4.
                If TypeOf spParam.Value Is String Then
                    acWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)

                Else
                    acWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If acWhere.Count > 0 Then
                strSql &= " WHERE " & Join(acWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using scAdapter As New SqlDataAdapter(scCommand)
                    Dim dtPricingOtherData As New clsDtPricingOtherData
                    scAdapter.Fill(dtPricingOtherData)

                    GetDataTableLike = dtPricingOtherData
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'No processing needed
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE/equality filter of GetDataTableLike with the validated ORDER BY of
    ''' GetDataTableSort. Filter clauses are built and checked first, then the sort text.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPricingOtherData
        Try
            Dim acWhere As New List(Of String)
            Dim strSql As String = "SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    acWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)

                Else
                    acWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If acWhere.Count > 0 Then
                strSql &= " WHERE " & Join(acWhere.ToArray, " AND ")
            End If
            ' The same pattern check as the other sort methods; a mismatch is thrown inside the
            ' Try and wrapped.
            If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' At this point strSql is the SELECT, then an optional WHERE, then ORDER BY, and the
            ' parameters added next must match the placeholders the loop produced.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using scAdapter As New SqlDataAdapter(scCommand)
                    Dim dtPricingOtherData As New clsDtPricingOtherData
                    scAdapter.Fill(dtPricingOtherData)

                    GetDataTableLikeSort = dtPricingOtherData
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            'No processing needed
            Throw
        Catch Exp As Exception
            ' The error prefix is "GetDataTable" here too, so a logged message does not say which
            ' of the table methods failed.
            Throw New ApplicationException("clsDbPricingOtherData.GetDataTable: Error retrieving data from table ""PricingOtherData"": " & Exp.Message, Exp)
        End Try
    End Function
#End Region

End Class
