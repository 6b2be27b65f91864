Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSpecieFastGrade
    ''' <summary>
    ''' Fills a data set with one resultset.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="shtfldSpecieCode">COMPOSITE Primary key component; of type: Int16</param>
    ''' <param name="shtfldSpeciesFastGradeID">COMPOSITE Primary key component; of type: Int16</param>
    ''' <remarks>Throws an ApplicationException on any error.</remarks>
    Friend Shared Sub Fill(dsDataSet As DataSet, _
    ByVal shtfldSpecieCode As Int16, _
    ByVal shtfldSpeciesFastGradeID As Int16)

        ' Reads the rows whose fldSpecieCode and fldSpeciesFastGradeID both match the
        ' arguments, on a connection opened and closed here. At most one row comes back when
        ' that pair is the table's key, and none when nothing matches.
        Try

            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] " & _
                    "FROM [SpecieFastGrade] " & _
                    "WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"

            ' Each call gets its own connection, which the Using block disposes even when the
            ' fill throws.
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    ' 30 seconds, the same as the SqlCommand default.
                    cmCommand.CommandTimeout = 30
                    ' AddWithValue infers SmallInt from the Int16 arguments.
                    cmCommand.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                    cmCommand.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)

                        ' Rows are appended to the data set's "SpecieFastGrade" table, which
                        ' is created if absent. A second fill into the same data set adds the
                        ' rows again, unless that table already has a primary key; then
                        ' matching rows are refreshed.
                        daDataAdapter.Fill(dsDataSet, "SpecieFastGrade")

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not reported as a data error by the
            ' wrapping below.
            Throw

        Catch ex As Exception
            ' Any other failure is rethrown as an ApplicationException that keeps the original
            ' as InnerException, so callers catch one type and find the SqlException there.
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Fills a data set with one resultset, sorted according to a given sort expression.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="shtfldSpecieCode">COMPOSITE Primary key component; of type: Int16</param>
    ''' <param name="shtfldSpeciesFastGradeID">COMPOSITE Primary key component; of type: Int16</param>
    ''' <remarks>Throws an ApplicationException on any error.</remarks>
    Friend Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String, _
    ByVal shtfldSpecieCode As Int16, _
    ByVal shtfldSpeciesFastGradeID As Int16)

        ' Performs the same key lookup as Fill, with the checked sort expression appended
        ' after the WHERE clause.
        Try
            ' The pattern admits only column names, each with an optional ASC or DESC.
            ' "[fldGradeCode] DESC, fldSpecieCode" passes, while quotes, parentheses,
            ' semicolons and dashes are refused.
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] " & _
                    "FROM [SpecieFastGrade] " & _
                    "WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                    cmCommand.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)

                        daDataAdapter.Fill(dsDataSet, "SpecieFastGrade")

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Fills a data set with one resultset, given a connection to the database.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <remarks>Throws an ApplicationException on any error.</remarks>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection)
        ' Reads every row of the table on the caller's connection without a transaction. It
        ' fails if that connection has an open transaction.
        Try

            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] " & _
                    "FROM [SpecieFastGrade]"


            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlDataAdapter(cmCommand)

                    ' Fill opens scConnection if it is closed and closes it again afterwards,
                    ' leaving it in the state the caller passed. An open connection stays open
                    ' for the caller's next command.
                    daDataAdapter.Fill(dsDataSet, "SpecieFastGrade")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Fills a data set with one resultset, sorted according to a given sort expression, given a connection to the database.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <remarks>Throws an ApplicationException on any error.</remarks>
    Friend Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String, scConnection As SqlConnection)

        ' Reads every row on the caller's connection, sorted by strOrderBy after the same
        ' character check.
        Try
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

            ' With no WHERE clause, ORDER BY follows the table name directly.
            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] " & _
                    "FROM [SpecieFastGrade] ORDER BY " & OrderByTerm(strOrderBy)


            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlDataAdapter(cmCommand)

                    daDataAdapter.Fill(dsDataSet, "SpecieFastGrade")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Fills a data set with one resultset, given a connection to the database.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="aspParams">List of query parameters.</param>
    ''' <remarks>Throws an ApplicationException on any error.</remarks>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
        ' Filters with one equality test per parameter on the caller's connection.
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            ' Each parameter adds one condition, and all are joined with AND. An empty array
            ' leaves no WHERE clause and reads the whole table.
            For Each prmParameter As SqlParameter In aspParams
                ' The name is used both as the placeholder and, after trimming, as the column,
                ' so a name without "@" is refused before any SQL is built.
                If Not prmParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)

                ' The column name is the parameter name with its at-signs trimmed, so every
                ' parameter name must match a column of SpecieFastGrade. "@fldGradeCode"
                ' yields "[fldGradeCode] = @fldGradeCode".
                lstWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] = " & prmParameter.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If


            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                ' AddRange makes this command's collection the owner of the caller's
                ' SqlParameter objects. Disposing the command does not release them, so the
                ' same objects cannot be added to another command afterwards; each call needs
                ' fresh parameters.
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmCommand)

                    daDataAdapter.Fill(dsDataSet, "SpecieFastGrade")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Fills a data set with one resultset, sorted according to a given sort expression, given a connection to the database.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="aspParams">List of query parameters.</param>
    ''' <remarks>Throws an ApplicationException on any error.</remarks>
    Friend Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
        ' Works like the parameter Fill, with the sort expression checked first and ORDER BY
        ' appended after the optional WHERE clause.
        Try
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

            Dim lstWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            For Each prmParameter As SqlParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)

                lstWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] = " & prmParameter.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so it is appended only after the filters
            ' are joined.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmCommand)

                    daDataAdapter.Fill(dsDataSet, "SpecieFastGrade")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Fills a data set with one resultset, given a connection to the database.
    ''' The string parameters from the aspParams array are used with the LIKE operator in the where clause.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="aspParams">List of query parameters.</param>
    ''' <remarks>Throws an ApplicationException on any error.</remarks>
    Friend Shared Sub FillLike(dsDataSet As DataSet, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
        ' Filters on the caller's connection, using LIKE for string values and equality for
        ' all others.
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            For Each prmParameter As SqlParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)

                ' String values become LIKE tests, so the caller supplies any wildcards. "A%"
                ' matches grade codes that begin with A, and a string with no %, _ or [
                ' behaves like an equality test. Values that are not strings, including
                ' Nothing and DBNull, fall to "=". Under the default ANSI_NULLS setting that
                ' matches no row for a null.
                If TypeOf (prmParameter.Value) Is String Then
                    ' With "@fldGradeCode" = "A%" and "@fldSpecieCode" = 3S, the clause
                    ' becomes "WHERE [fldGradeCode] LIKE @fldGradeCode AND [fldSpecieCode] =
                    ' @fldSpecieCode".
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] LIKE " & prmParameter.ParameterName)
                Else
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] = " & prmParameter.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If


            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmCommand)

                    daDataAdapter.Fill(dsDataSet, "SpecieFastGrade")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Fills a data set with one resultset, sorted according to a given sort expression, given a connection to the database.
    ''' The string parameters from the aspParams array are used with the LIKE operator in the where clause.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="aspParams">List of query parameters.</param>
    ''' <remarks>Throws an ApplicationException on any error.</remarks>
    Friend Shared Sub FillLikeSort(dsDataSet As DataSet, ByVal strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
        ' Works like FillLike, with the sort expression checked first and ORDER BY appended
        ' last.
        Try
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

            Dim lstWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            For Each prmParameter As SqlParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)

                If TypeOf (prmParameter.Value) Is String Then
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] LIKE " & prmParameter.ParameterName)
                Else
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] = " & prmParameter.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' The sort expression is placed after the optional WHERE clause and so sorts only
            ' the filtered rows.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmCommand)

                    daDataAdapter.Fill(dsDataSet, "SpecieFastGrade")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Fills a data set with one resultset, given a connection to the database.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="shtfldSpecieCode">COMPOSITE Primary key component; of type: Int16</param>
    ''' <param name="shtfldSpeciesFastGradeID">COMPOSITE Primary key component; of type: Int16</param>
    ''' <remarks>Throws an ApplicationException on any error.</remarks>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, _
    ByVal shtfldSpecieCode As Int16, _
    ByVal shtfldSpeciesFastGradeID As Int16)
        ' Performs the key lookup on the caller's connection, which Fill opens and closes only
        ' if the caller left it closed.
        Try

            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] " & _
                    "FROM [SpecieFastGrade] " & _
                    "WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"


            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                cmCommand.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)

                Using daDataAdapter As New SqlDataAdapter(cmCommand)

                    daDataAdapter.Fill(dsDataSet, "SpecieFastGrade")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a data set with one resultset, sorted according to a given sort expression, given a connection to the database.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="shtfldSpecieCode">COMPOSITE Primary key component; of type: Int16</param>
    ''' <param name="shtfldSpeciesFastGradeID">COMPOSITE Primary key component; of type: Int16</param>
    ''' <remarks>Throws an ApplicationException on any error.</remarks>
    Friend Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String, scConnection As SqlConnection, _
    ByVal shtfldSpecieCode As Int16, _
    ByVal shtfldSpeciesFastGradeID As Int16)
        ' Performs the key lookup on the caller's connection, sorted by the checked
        ' expression.
        Try
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] " & _
                    "FROM [SpecieFastGrade] " & _
                    "WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID ORDER BY " & OrderByTerm(strOrderBy)


            Using cmCommand As New SqlCommand(strSQL, scConnection)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                cmCommand.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)

                Using daDataAdapter As New SqlDataAdapter(cmCommand)

                    daDataAdapter.Fill(dsDataSet, "SpecieFastGrade")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Fills a data set with one resultset, given a connection and an enclosing SQL transaction.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="stTransaction">The enclosing SQL transaction.</param>
    ''' <remarks>Throws an ApplicationException on any error.</remarks>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction)
        ' Reads every row of the table inside the caller's transaction.
        Try

            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] " & _
                    "FROM [SpecieFastGrade]"


            ' A connection with an open transaction rejects commands that are not enlisted in
            ' it, so the command is built with stTransaction. The transaction must belong to
            ' scConnection.
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlDataAdapter(cmCommand)

                    daDataAdapter.Fill(dsDataSet, "SpecieFastGrade")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Fills a data set with one resultset, given a connection and an enclosing SQL transaction.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="stTransaction">The enclosing SQL transaction.</param>
    ''' <remarks>Throws an ApplicationException on any error.</remarks>
    Friend Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction)
        ' Reads every row inside the caller's transaction, sorted by the checked expression.
        Try
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] " & _
                    "FROM [SpecieFastGrade] ORDER BY " & OrderByTerm(strOrderBy)


            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                Using daDataAdapter As New SqlDataAdapter(cmCommand)

                    daDataAdapter.Fill(dsDataSet, "SpecieFastGrade")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Fills a data set with one resultset, given a connection and an enclosing SQL transaction.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="stTransaction">The enclosing SQL transaction.</param>
    ''' <param name="aspParams">List of query parameters.</param>
    ''' <remarks>Throws an ApplicationException on any error.</remarks>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)
        ' Filters with one equality test per parameter inside the caller's transaction.
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            For Each prmParameter As SqlParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)

                lstWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] = " & prmParameter.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If


            ' Enlisted in stTransaction for the same reason as the unfiltered transaction
            ' overload.
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmCommand)

                    daDataAdapter.Fill(dsDataSet, "SpecieFastGrade")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Fills a data set with one resultset, given a connection and an enclosing SQL transaction.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="stTransaction">The enclosing SQL transaction.</param>
    ''' <param name="aspParams">List of query parameters.</param>
    ''' <remarks>Throws an ApplicationException on any error.</remarks>
    Friend Shared Sub FillSort(dsDataSet As DataSet, ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)
        ' Filters with equality tests inside the caller's transaction and sorts last.
        Try
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

            Dim lstWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            For Each prmParameter As SqlParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)

                lstWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] = " & prmParameter.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmCommand)

                    daDataAdapter.Fill(dsDataSet, "SpecieFastGrade")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Fills a data set with one resultset, given a connection and an enclosing SQL transaction.
    ''' The string parameters from the aspParams array are used with the LIKE operator in the where clause.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="stTransaction">The enclosing SQL transaction.</param>
    ''' <param name="aspParams">List of query parameters.</param>
    ''' <remarks>Throws an ApplicationException on any error.</remarks>
    Friend Shared Sub FillLike(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)
        ' Filters inside the caller's transaction, using LIKE for string values and equality
        ' for all others.
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            For Each prmParameter As SqlParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)

                ' Only the runtime type of Value decides between LIKE and "="; the parameter's
                ' declared SqlDbType plays no part here.
                If TypeOf (prmParameter.Value) Is String Then
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] LIKE " & prmParameter.ParameterName)
                Else
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] = " & prmParameter.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If


            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmCommand)

                    daDataAdapter.Fill(dsDataSet, "SpecieFastGrade")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Fills a data set with one resultset, given a connection and an enclosing SQL transaction.
    ''' The string parameters from the aspParams array are used with the LIKE operator in the where clause.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="stTransaction">The enclosing SQL transaction.</param>
    ''' <param name="aspParams">List of query parameters.</param>
    ''' <remarks>Throws an ApplicationException on any error.</remarks>
    Friend Shared Sub FillLikeSort(dsDataSet As DataSet, ByVal strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)
        ' Works like the transactional FillLike, with the sort expression checked first and
        ' ORDER BY appended last.
        Try
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

            Dim lstWhere As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"

            For Each prmParameter As SqlParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)

                If TypeOf (prmParameter.Value) Is String Then
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] LIKE " & prmParameter.ParameterName)
                Else
                    lstWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] = " & prmParameter.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmCommand)

                    daDataAdapter.Fill(dsDataSet, "SpecieFastGrade")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Fills a data set with one resultset, given a connection and an enclosing SQL transaction.
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="stTransaction">The enclosing SQL transaction.</param>
    ''' <param name="shtfldSpecieCode">COMPOSITE Primary key component; of type: Int16</param>
    ''' <param name="shtfldSpeciesFastGradeID">COMPOSITE Primary key component; of type: Int16</param>
    ''' <remarks>Throws an ApplicationException on any error.</remarks>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction, _
    ByVal shtfldSpecieCode As Int16, _
    ByVal shtfldSpeciesFastGradeID As Int16)
        ' Performs the key lookup inside the caller's transaction.
        Try

            Dim strSQL As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] " & _
                    "FROM [SpecieFastGrade] " & _
                    "WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"


            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                ' The placeholders match the fixed names in the WHERE text above, so renaming
                ' one side without the other fails at the server.
                cmCommand.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                cmCommand.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)

                Using daDataAdapter As New SqlDataAdapter(cmCommand)

                    daDataAdapter.Fill(dsDataSet, "SpecieFastGrade")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.Fill: Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)

        End Try

    End Sub
End Class
