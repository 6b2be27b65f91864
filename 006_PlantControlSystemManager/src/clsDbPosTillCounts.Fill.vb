' Loads rows of the PosTillCounts table into a caller's DataSet, always into a DataTable named
' "PosTillCounts", through shared overloads that differ in how the SELECT is filtered, sorted and
' connected. Each overload first builds the complete statement text, then runs it through a
' SqlCommand and a SqlDataAdapter. Filtering is either a fixed TillCountID match or a WHERE clause
' built from the names of caller-supplied SqlParameter objects; the Like variants use LIKE for
' string values. Overloads without a connection argument open and dispose their own connection
' from Connection.PcsConnectionString, while the others run on the caller's connection, two of
' them inside the caller's transaction. Every failure other than a thread abort reaches the caller
' as an ApplicationException that holds the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosTillCounts

    ''' <summary>
    ''' Reads every row with no filter, ordered by whatever OrderByTerm returns for strOrderBy,
    ''' using a connection of its own.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            ' The column list is the same fixed text in every overload, so each copy must change
            ' together if the filled DataTable is to keep one shape across overloads.
            Dim strSelectStatement As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                            "FROM [PosTillCounts] " & _
                            "ORDER BY " & OrderByTerm(strOrderBy)

            ' A new connection for each call; the Using block disposes it even when Open, the
            ' command or Fill throws.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                    ' Thirty seconds; a query that runs longer raises a SqlException, which the
                    ' outer Catch wraps like any other failure.
                    scCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' Fill creates the PosTillCounts DataTable on first use, taking its
                        ' columns from the result set. On later calls into the same DataSet the
                        ' table is reused and rows are added; only when that table has a primary
                        ' key are matching rows updated rather than duplicated.
                        sdaAdapter.Fill(dsDataSet, "PosTillCounts")

                    End Using
                End Using

                ' Closed explicitly before End Using; if an exception skips this line, disposing
                ' the connection at the end of the Using block closes it instead.
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A ThreadAbortException is passed on as it is, so it is never hidden inside an
            ' ApplicationException; the runtime would raise it again at the end of the Catch in
            ' any case.
            Throw
        Catch exp As Exception
            ' Every other failure is wrapped: the new message is the fixed prefix followed by the
            ' original message, and the original exception stays reachable through InnerException.
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & exp.Message, exp)
        End Try
    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelectStatement As String
            Dim lstWhereParams As New List(Of String)

            strSelectStatement = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                                "FROM [PosTillCounts]"

            ' Names are checked before any connection is opened, so a bad name fails without a
            ' round trip to the database.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' This exception is thrown inside the Try, so the Catch below wraps it again;
                    ' the caller receives an ApplicationException whose InnerException carries
                    ' this message.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim strips '@' from both ends of the name, so "@DenominationID" yields
                    ' "[DenominationID] = @DenominationID". The part inside the brackets comes
                    ' straight from ParameterName, so it must match a PosTillCounts column
                    ' exactly, or the server rejects the statement and the error arrives wrapped.
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Two parameters, @fldSalesShiftID and @DenominationID, give " WHERE [fldSalesShiftID]
            ' = @fldSalesShiftID AND [DenominationID] = @DenominationID".
            If lstWhereParams.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(lstWhereParams.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddRange attaches the caller's own SqlParameter objects to this command.
                    ' ADO.NET refuses a parameter that already belongs to another command's
                    ' collection, so the same objects cannot be handed to a second call.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' The table name is the same in every overload, so mixed calls into one
                        ' DataSet all land in a single DataTable.
                        sdaAdapter.Fill(dsDataSet, "PosTillCounts")

                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the equality filter of the parameter overload with a sort. The ORDER BY is added
    ''' after the WHERE clause, as SQL requires; with no parameters the result is a plain SELECT ...
    ''' FROM ... ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelectStatement As String
            Dim lstWhereParams As New List(Of String)

            strSelectStatement = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                                "FROM [PosTillCounts]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhereParams.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(lstWhereParams.ToArray, " AND ")
            End If

            ' strOrderBy is appended unchanged after the WHERE clause. It must be a column list
            ' such as "[DenominationID] DESC"; otherwise the statement fails and the SqlException
            ' arrives wrapped. An empty one leaves the rows unsorted.
            strSelectStatement &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Each name used in the WHERE text came from one of these same objects, so
                    ' every placeholder in the statement has a matching parameter.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        sdaAdapter.Fill(dsDataSet, "PosTillCounts")

                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & exp.Message, exp)
        End Try
    End Sub

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelectStatement As String
            Dim lstWhereParams As New List(Of String)

            strSelectStatement = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                                "FROM [PosTillCounts]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The choice rests only on the runtime type of Value: Nothing, DBNull.Value or
                    ' a number take the = branch, and the parameter's SqlDbType plays no part.
                    If TypeOf (spParam.Value) Is String Then
                        lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If lstWhereParams.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(lstWhereParams.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        sdaAdapter.Fill(dsDataSet, "PosTillCounts")

                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' The pattern filter of FillLike, followed by an ORDER BY built from OrderByTerm's result.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelectStatement As String
            Dim lstWhereParams As New List(Of String)

            strSelectStatement = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                                "FROM [PosTillCounts]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf (spParam.Value) Is String Then
                        lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If lstWhereParams.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(lstWhereParams.ToArray, " AND ")
            End If

            ' Added last so the clauses stay in the order SELECT, FROM, WHERE, ORDER BY; an empty
            ' parameter list still gets the ORDER BY.
            strSelectStatement &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        sdaAdapter.Fill(dsDataSet, "PosTillCounts")

                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the rows whose TillCountID equals the given integer. The statement text never
    ''' changes, and the value travels only as a parameter.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intTillCountID As Integer)
        Try
            Dim strSelectStatement As String

            strSelectStatement = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                                "FROM [PosTillCounts] WHERE [TillCountID] = @TillCountID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Integer argument, so the parameter
                    ' is sent as an int.
                    scCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        sdaAdapter.Fill(dsDataSet, "PosTillCounts")

                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & exp.Message, exp)
        End Try
    End Sub

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intTillCountID As Integer)
        Try
            Dim strSelectStatement As String

            ' With intTillCountID 7 and an order term of "[DenominationID]", the text ends "WHERE
            ' [TillCountID] = @TillCountID ORDER BY [DenominationID]", and 7 is supplied only
            ' through the parameter.
            strSelectStatement = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                                "FROM [PosTillCounts] WHERE [TillCountID] = @TillCountID " & _
                                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        sdaAdapter.Fill(dsDataSet, "PosTillCounts")

                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the caller's connection and never opens, closes or disposes it. SqlDataAdapter.Fill
    ''' opens a closed connection for the duration of the call and closes it again, and it leaves an
    ''' open connection open, so the connection may be in either state.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Try
            Dim strSelectStatement As String

            strSelectStatement = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                                "FROM [PosTillCounts]"


            ' No transaction is set on this command. If the connection has a pending local
            ' transaction, SqlCommand refuses to execute, and the error reaches the caller
            ' wrapped; the overloads that take a SqlTransaction cover that case.
            Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Only the command and the adapter are disposed here; the connection stays
                    ' with the caller.
                    sdaAdapter.Fill(dsDataSet, "PosTillCounts")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Unfiltered read on the caller's connection, sorted by OrderByTerm's result; the connection's
    ''' open or closed state is the same after the call as before it.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            Dim strSelectStatement As String

            strSelectStatement = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                                "FROM [PosTillCounts] " & _
                                "ORDER BY " & OrderByTerm(strOrderBy)


            Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosTillCounts")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter on the caller's connection. Names are validated before the command is
    ''' created, so a bad name never reaches the connection.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelectStatement As String
            Dim lstWhereParams As New List(Of String)

            strSelectStatement = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                                "FROM [PosTillCounts]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhereParams.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(lstWhereParams.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's parameters now belong to this command's collection and cannot be
                ' attached to another command afterwards.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosTillCounts")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter with a sort on the caller's connection. The connection argument comes before
    ''' the parameter array because a ParamArray must be the last parameter of a method.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelectStatement As String
            Dim lstWhereParams As New List(Of String)

            strSelectStatement = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                                "FROM [PosTillCounts]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhereParams.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(lstWhereParams.ToArray, " AND ")
            End If

            ' The sort is appended after any WHERE clause, so an empty parameter list yields
            ' SELECT ... FROM [PosTillCounts] ORDER BY ... directly.
            strSelectStatement &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosTillCounts")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' String-pattern filter on the caller's connection. For each parameter, the choice between
    ''' LIKE and = follows the runtime type of Value, as in the self-connecting FillLike.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelectStatement As String
            Dim lstWhereParams As New List(Of String)

            strSelectStatement = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                                "FROM [PosTillCounts]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' A String value with no wildcard characters still goes through LIKE.
                    If TypeOf (spParam.Value) Is String Then
                        lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If lstWhereParams.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(lstWhereParams.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosTillCounts")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' String-pattern filter with a sort, run on the caller's connection; validation, WHERE
    ''' building and the ORDER BY step follow FillLikeSort.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelectStatement As String
            Dim lstWhereParams As New List(Of String)

            strSelectStatement = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                                "FROM [PosTillCounts]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf (spParam.Value) Is String Then
                        lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If lstWhereParams.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(lstWhereParams.ToArray, " AND ")
            End If

            ' Appended after the WHERE terms, so with parameters "@fldSalesShiftID" as an integer
            ' and "@DenominationID" as a string the text reads "WHERE [fldSalesShiftID] =
            ' @fldSalesShiftID AND [DenominationID] LIKE @DenominationID ORDER BY ...".
            strSelectStatement &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosTillCounts")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' TillCountID lookup on the caller's connection; like the other connection overloads it leaves
    ''' the connection open or closed as it found it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intTillCountID As Integer)
        Try
            Dim strSelectStatement As String

            strSelectStatement = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                                "FROM [PosTillCounts] WHERE [TillCountID] = @TillCountID"


            Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosTillCounts")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' TillCountID lookup with a sort on the caller's connection; as in the self-connecting
    ''' version, the space before ORDER BY is part of the WHERE text.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intTillCountID As Integer)
        Try
            Dim strSelectStatement As String

            strSelectStatement = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                                "FROM [PosTillCounts] WHERE [TillCountID] = @TillCountID " & _
                                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSelectStatement, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosTillCounts")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Unfiltered read inside the caller's transaction. stTransaction must belong to scConnection,
    ''' or SqlCommand throws an InvalidOperationException when Fill executes, and that exception
    ''' reaches the caller wrapped.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSelectStatement As String

            strSelectStatement = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                                "FROM [PosTillCounts]"


            ' Passing the transaction to the constructor sets the command's Transaction, so the
            ' read runs inside that transaction and sees changes the transaction has made but not
            ' yet committed.
            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosTillCounts")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Sorted variant of the transactional read; the same rule holds that stTransaction must belong
    ''' to scConnection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSelectStatement As String

            strSelectStatement = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                                "FROM [PosTillCounts] " & _
                                "ORDER BY " & OrderByTerm(strOrderBy)

            ' The command carries the caller's transaction here too, so the sorted read sees the
            ' same uncommitted changes as the unsorted one.
            Using scCommand As New SqlCommand(strSelectStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosTillCounts")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & exp.Message, exp)
        End Try
    End Sub

End Class
