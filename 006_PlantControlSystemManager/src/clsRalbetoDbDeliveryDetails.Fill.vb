' Reads rows of the DeliveryDetails table into a DataSet supplied by the caller, through a family
' of shared Fill, FillSort, FillLike and FillLikeSort overloads. Each overload builds one SELECT
' of the same seven columns. It may add a WHERE clause, either fixed DeliveryID/OrderID tests or
' one test per SqlParameter named after that parameter, and it may add an ORDER BY that first
' passes through SafeOrderBy. Overloads without a connection argument create, open and dispose
' their own. The others run on the caller's connection and, where given, the caller's transaction,
' and leave the lifetime of both to the caller. Any failure other than a thread abort reaches the
' caller as an ApplicationException whose inner exception is the original.
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbDeliveryDetails

    ''' <summary>
    ''' Accepts one or more sort keys separated by commas. Each key is a run of word characters,
    ''' dots and square brackets, optionally followed by ASC or DESC in any letter case, with
    ''' whitespace allowed around keys and commas. For example "OrderID DESC,
    ''' [DeliveryDetails].[Updated]" matches. "OrderID; DROP" fails on the semicolon, and "OrderID
    ''' ASC DESC" fails because only one direction may follow a key. The pattern is shared, so every
    ''' call reuses the same Regex instance.
    ''' </summary>
    Private Shared ReadOnly rxOrderBy As New Regex("^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*(,\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase)

    ''' <summary>
    ''' Checks that the sort expression only holds column names and sort directions
    ''' </summary>
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' The match must cover the whole string because the pattern is anchored at both ends. A
        ' null or empty sort order becomes a constant expression, so no particular order is
        ' imposed.
        If String.IsNullOrEmpty(strOrderBy) Then
            ' Callers always emit the ORDER BY keyword before this result, so valid syntax has to
            ' follow it. A subquery is used because SQL Server rejects a plain constant as an
            ' ORDER BY item and would read an integer as a column position.
            Return "(SELECT NULL)"
        ElseIf rxOrderBy.IsMatch(strOrderBy) Then
            ' The text is returned unchanged, with the caller's spacing and letter case, and is
            ' concatenated straight into the SQL text.
            Return strOrderBy
        End If

        ' Reached for any non-empty text the pattern rejects. Every caller calls this inside its
        ' Try block, so the exception is wrapped again there with the table error prefix.
        Throw New ApplicationException("Invalid sort order: " + strOrderBy)
    End Function

    ''' <summary>
    ''' Fills the DeliveryDetails DataSet without the Where condition and Sorting
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim strSql As String
            ' SafeOrderBy runs while the string is built, so an invalid sort order throws before
            ' any connection is opened. With strOrderBy "OrderID DESC" the statement ends "FROM
            ' [DeliveryDetails] ORDER BY OrderID DESC".
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] " & _
               "FROM [DeliveryDetails] " & _
               "ORDER BY " & SafeOrderBy(strOrderBy)

            ' The connection string is read on each call, and this method owns the connection it
            ' creates. The Using block disposes it even when the fill fails.
            Using cnInvSys As New SqlConnection(Connection.RalbetoConnectionString)
                cnInvSys.Open()

                Using cmSelect As New SqlCommand(strSql, cnInvSys)
                    ' Fifteen seconds, half the SqlCommand default of 30, is the limit on every
                    ' command this class builds. A slower query raises a timeout SqlException,
                    ' which the Catch below wraps.
                    cmSelect.CommandTimeout = 15

                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        ' If the DataSet already holds a DeliveryDetails table, the adapter adds
                        ' rows to it rather than replacing it. A caller that reuses a DataSet
                        ' without clearing it therefore sees rows from both calls, unless a
                        ' primary key lets matching rows be refreshed. Otherwise a new table with
                        ' these seven columns is created.
                        daAdapter.Fill(dsDataSet, "DeliveryDetails")
                    End Using
                End Using

                ' Disposal at End Using also closes the connection. When Fill throws, this call is
                ' skipped and disposal still releases the connection.
                cnInvSys.Close()
            End Using

        Catch myEx As Threading.ThreadAbortException
            ' A thread abort is passed on with its own type, so the general handler below cannot
            ' turn it into a data-retrieval error.
            Throw

        Catch ex As Exception
            ' The original exception is kept as InnerException, so SqlException details such as
            ' the error number stay reachable. Every method in this class uses the same message
            ' prefix.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " + ex.Message, ex)

        End Try
    End Sub


    ''' <summary>
    ''' Fills the DeliveryDetails DataSet with a Where Condition
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aspParam As SqlParameter
            Dim strSql As String

            Dim alWhereClause As New List(Of String)
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] " & _
               "FROM [DeliveryDetails]"

            ' Each parameter adds one equality test on the column that shares its name. With
            ' @DeliveryID = 5 and @OrderID = 9 the loop yields "[DeliveryID] = @DeliveryID" and
            ' "[OrderID] = @OrderID", which are joined below with AND in argument order.
            For Each aspParam In aspParams
                ' The check runs before any SQL is sent, so one badly named parameter rejects the
                ' whole call. The name serves twice, as the placeholder in the SQL text and, once
                ' stripped, as the column name.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If

                ' Trim removes '@' characters from both ends, so "@OrderID" becomes the bracketed
                ' column "[OrderID]" compared with the placeholder "@OrderID".
                alWhereClause.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"}) + "] = " + aspParam.ParameterName)
            Next

            ' With no parameters the list is empty and the WHERE clause is left out, so the whole
            ' table is read.
            If alWhereClause.Count > 0 Then
                strSql += " WHERE " + Join(alWhereClause.ToArray(), " AND ")
            End If
            Using cnInvSys As New SqlConnection(Connection.RalbetoConnectionString)
                cnInvSys.Open()

                Using cmSelect As New SqlCommand(strSql, cnInvSys)
                    cmSelect.CommandTimeout = 15
                    ' The same objects whose names went into the SQL text are attached here, so
                    ' each placeholder has a value. A SqlParameter can belong to only one
                    ' parameter collection at a time. Passing one still attached to another
                    ' command raises an ArgumentException, which the Catch below wraps.
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        daAdapter.Fill(dsDataSet, "DeliveryDetails")
                    End Using
                End Using

                ' Disposal at End Using also closes the connection, so this call only matters on
                ' the success path.
                cnInvSys.Close()
            End Using

        Catch myEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Failures from the name check, the SQL and the fill all end here with one message,
            ' with the cause kept as the inner exception.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " + ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Fills the DeliveryDetails DataSet with a Where Condition and Sorting
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aspParam As SqlParameter
            Dim strSql As String

            Dim alWhereClause As New List(Of String)
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] " & _
               "FROM [DeliveryDetails]"

            ' Builds the same equality tests as the unsorted parameter overload. Appending the
            ' sort is the only difference.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If

                alWhereClause.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"}) + "] = " + aspParam.ParameterName)
            Next

            If alWhereClause.Count > 0 Then
                strSql += " WHERE " + Join(alWhereClause.ToArray(), " AND ")
            End If
            ' Appended after the WHERE clause, as T-SQL requires. With no parameters and
            ' strOrderBy "Updated DESC", the statement is "... FROM [DeliveryDetails] ORDER BY
            ' Updated DESC".
            strSql += " ORDER BY " + SafeOrderBy(strOrderBy)

            Using cnInvSys As New SqlConnection(Connection.RalbetoConnectionString)
                cnInvSys.Open()

                Using cmSelect As New SqlCommand(strSql, cnInvSys)
                    cmSelect.CommandTimeout = 15
                    ' Parameters are attached only after the full text, including the sort, has
                    ' been built and checked.
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        daAdapter.Fill(dsDataSet, "DeliveryDetails")
                    End Using
                End Using

                cnInvSys.Close()
            End Using

        Catch myEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " + ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Fills the DeliveryDetails DataSet with a Where Condition with a LIKE clause
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aspParam As SqlParameter
            Dim strSql As String

            Dim alWhereClause As New List(Of String)
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] " & _
               "FROM [DeliveryDetails]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If

                ' The choice depends on the runtime type of Value. A .NET String gets LIKE, and
                ' any other value, such as an Integer, DBNull or SqlString, gets equality. LIKE
                ' matches more widely only when the value holds wildcards: @DeliveryInstructions =
                ' "%fragile%" finds the word anywhere, while "fragile" without wildcards behaves
                ' much like equality.
                If TypeOf aspParam.Value Is String Then
                    alWhereClause.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"}) + "] LIKE " + aspParam.ParameterName)
                Else
                    alWhereClause.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"}) + "] = " + aspParam.ParameterName)
                End If
            Next

            ' No parameters means no WHERE clause, so every row is returned just as in the plain
            ' Fill.
            If alWhereClause.Count > 0 Then
                strSql += " WHERE " + Join(alWhereClause.ToArray(), " AND ")
            End If

            Using cnInvSys As New SqlConnection(Connection.RalbetoConnectionString)
                cnInvSys.Open()

                Using cmSelect As New SqlCommand(strSql, cnInvSys)
                    cmSelect.CommandTimeout = 15
                    ' Wildcards travel inside the parameter values, never in the SQL text, so the
                    ' statement keeps only placeholders.
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        daAdapter.Fill(dsDataSet, "DeliveryDetails")
                    End Using
                End Using

                cnInvSys.Close()
            End Using

        Catch myEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " + ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Fills the DeliveryDetails DataSet with a Where Condition with a LIKE clause
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aspParam As SqlParameter
            Dim strSql As String

            Dim alWhereClause As New List(Of String)
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] " & _
               "FROM [DeliveryDetails]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If

                ' LIKE and equality tests can be mixed. @OrderID = 9 and @DeliveryInstructions =
                ' "A%" give "[OrderID] = @OrderID AND [DeliveryInstructions] LIKE
                ' @DeliveryInstructions" in argument order.
                If TypeOf aspParam.Value Is String Then
                    alWhereClause.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"}) + "] LIKE " + aspParam.ParameterName)
                Else
                    alWhereClause.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"}) + "] = " + aspParam.ParameterName)
                End If
            Next

            If alWhereClause.Count > 0 Then
                strSql += " WHERE " + Join(alWhereClause.ToArray(), " AND ")
            End If
            ' The sort order is checked only after every parameter name has passed. If both are
            ' wrong, the missing '@' is the error reported.
            strSql += " ORDER BY " + SafeOrderBy(strOrderBy)

            Using cnInvSys As New SqlConnection(Connection.RalbetoConnectionString)
                cnInvSys.Open()

                Using cmSelect As New SqlCommand(strSql, cnInvSys)
                    cmSelect.CommandTimeout = 15
                    cmSelect.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        daAdapter.Fill(dsDataSet, "DeliveryDetails")
                    End Using
                End Using

                cnInvSys.Close()
            End Using

        Catch myEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " + ex.Message, ex)

        End Try
    End Sub


    ''' <summary>
    ''' Fills the DeliveryDetails DataSet with a Where Condition
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intDeliveryID As Integer, ByVal intOrderID As Integer)
        Try
            Dim strSql As String
            ' The filter is fixed to the two key columns, so only rows matching both the
            ' DeliveryID and the OrderID are returned. No name checks are needed because the
            ' placeholders are literal.
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] " & _
               "FROM [DeliveryDetails] " & _
               "WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

            Using cnInvSys As New SqlConnection(Connection.RalbetoConnectionString)
                cnInvSys.Open()

                Using cmSelect As New SqlCommand(strSql, cnInvSys)
                    cmSelect.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.Int from the Integer arguments. A value of 0
                    ' is sent as it is and matches only rows whose column holds 0.
                    cmSelect.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                    cmSelect.Parameters.AddWithValue("@OrderID", intOrderID)

                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        daAdapter.Fill(dsDataSet, "DeliveryDetails")
                    End Using
                End Using

                cnInvSys.Close()
            End Using

        Catch myEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " + ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Fills the DeliveryDetails DataSet with a Where Condition
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intDeliveryID As Integer, ByVal intOrderID As Integer)
        Try
            Dim strSql As String
            ' ORDER BY follows a fixed WHERE on both key columns, so the sort only reorders rows
            ' sharing one DeliveryID and OrderID pair.
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] " & _
               "FROM [DeliveryDetails] " & _
               "WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID " & _
               "ORDER BY " & SafeOrderBy(strOrderBy)

            Using cnInvSys As New SqlConnection(Connection.RalbetoConnectionString)
                cnInvSys.Open()

                Using cmSelect As New SqlCommand(strSql, cnInvSys)
                    cmSelect.CommandTimeout = 15
                    ' The names given here must match the placeholders in the text above exactly,
                    ' or SQL Server reports an undeclared variable.
                    cmSelect.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                    cmSelect.Parameters.AddWithValue("@OrderID", intOrderID)

                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        daAdapter.Fill(dsDataSet, "DeliveryDetails")
                    End Using
                End Using

                cnInvSys.Close()
            End Using

        Catch myEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " + ex.Message, ex)

        End Try
    End Sub


    ''' <summary>
    ''' Fills the DeliveryDetails DataSet with a supplied SqlConnection without the Where condition and Sorting
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Try
            Dim strSql As String
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] " & _
               "FROM [DeliveryDetails]"

            ' The caller owns scConnection, and this method neither opens nor closes it.
            ' SqlDataAdapter.Fill opens a closed connection for the fill and closes it afterwards,
            ' and leaves an open one open, so either state works. A connection with a pending
            ' local transaction needs the transaction overload, because a command without its
            ' Transaction set is rejected on such a connection.
            Using cmSelect As New SqlCommand(strSql, scConnection)
                cmSelect.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmSelect)
                    daAdapter.Fill(dsDataSet, "DeliveryDetails")
                End Using
            End Using


        Catch myEx As Threading.ThreadAbortException
            ' The abort passes through unwrapped here as well, so callers sharing a connection see
            ' it with its own type.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " + ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Fills the DeliveryDetails DataSet with a supplied SqlConnection and Sorting
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            Dim strSql As String
            ' The sort is validated before the command exists, so a bad order leaves the caller's
            ' connection untouched.
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] " & _
               "FROM [DeliveryDetails] " & _
               "ORDER BY " & SafeOrderBy(strOrderBy)

            Using cmSelect As New SqlCommand(strSql, scConnection)
                cmSelect.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmSelect)
                    ' The connection is not disposed here, so it outlives this call and stays
                    ' usable for the caller's next command.
                    daAdapter.Fill(dsDataSet, "DeliveryDetails")
                End Using
            End Using


        Catch myEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " + ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Fills the DeliveryDetails DataSet with a supplied SqlConnection with a Where Condition
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aspParam As SqlParameter
            Dim strSql As String

            Dim alWhereClause As New List(Of String)
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] " & _
               "FROM [DeliveryDetails]"

            ' Same clause building as the overload that opens its own connection. Only where the
            ' connection comes from differs.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If

                alWhereClause.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"}) + "] = " + aspParam.ParameterName)
            Next

            If alWhereClause.Count > 0 Then
                strSql += " WHERE " + Join(alWhereClause.ToArray(), " AND ")
            End If

            Using cmSelect As New SqlCommand(strSql, scConnection)
                cmSelect.CommandTimeout = 15
                ' Fresh parameter objects are needed for each call, even on a shared connection,
                ' because each disposed command keeps no claim the caller can release from here.
                cmSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmSelect)
                    daAdapter.Fill(dsDataSet, "DeliveryDetails")
                End Using
            End Using

        Catch myEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " + ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Fills the DeliveryDetails DataSet with a supplied SqlConnection with a Where Condition and Sorting
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aspParam As SqlParameter
            Dim strSql As String

            Dim alWhereClause As New List(Of String)
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] " & _
               "FROM [DeliveryDetails]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If

                alWhereClause.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"}) + "] = " + aspParam.ParameterName)
            Next

            If alWhereClause.Count > 0 Then
                strSql += " WHERE " + Join(alWhereClause.ToArray(), " AND ")
            End If
            ' Appended after any WHERE clause. With no parameters it follows FROM directly.
            strSql += " ORDER BY " + SafeOrderBy(strOrderBy)

            Using cmSelect As New SqlCommand(strSql, scConnection)
                cmSelect.CommandTimeout = 15
                cmSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmSelect)
                    daAdapter.Fill(dsDataSet, "DeliveryDetails")
                End Using
            End Using

        Catch myEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " + ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Fills the DeliveryDetails DataSet with a supplied SqlConnection with a Where Condition with a LIKE clause
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aspParam As SqlParameter
            Dim strSql As String

            Dim alWhereClause As New List(Of String)
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] " & _
               "FROM [DeliveryDetails]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If

                ' Chooses LIKE for String values and equality for all others, exactly as the
                ' overload without a connection does.
                If TypeOf aspParam.Value Is String Then
                    alWhereClause.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"}) + "] LIKE " + aspParam.ParameterName)
                Else
                    alWhereClause.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"}) + "] = " + aspParam.ParameterName)
                End If
            Next

            If alWhereClause.Count > 0 Then
                strSql += " WHERE " + Join(alWhereClause.ToArray(), " AND ")
            End If

            Using cmSelect As New SqlCommand(strSql, scConnection)
                cmSelect.CommandTimeout = 15
                ' The caller's connection runs the statement. If it is closed, the adapter opens
                ' it only for this fill.
                cmSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmSelect)
                    daAdapter.Fill(dsDataSet, "DeliveryDetails")
                End Using
            End Using

        Catch myEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " + ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Fills the DeliveryDetails DataSet with a supplied SqlConnection with a Where Condition with a LIKE clause
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aspParam As SqlParameter
            Dim strSql As String

            Dim alWhereClause As New List(Of String)
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] " & _
               "FROM [DeliveryDetails]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If

                ' Same type-based choice between LIKE and equality as the other LIKE overloads.
                If TypeOf aspParam.Value Is String Then
                    alWhereClause.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"}) + "] LIKE " + aspParam.ParameterName)
                Else
                    alWhereClause.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"}) + "] = " + aspParam.ParameterName)
                End If
            Next

            If alWhereClause.Count > 0 Then
                strSql += " WHERE " + Join(alWhereClause.ToArray(), " AND ")
            End If
            ' Validated last, so an invalid sort is reported only after all parameter names have
            ' passed.
            strSql += " ORDER BY " + SafeOrderBy(strOrderBy)

            Using cmSelect As New SqlCommand(strSql, scConnection)
                cmSelect.CommandTimeout = 15
                cmSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmSelect)
                    daAdapter.Fill(dsDataSet, "DeliveryDetails")
                End Using
            End Using

        Catch myEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " + ex.Message, ex)

        End Try
    End Sub


    ''' <summary>
    ''' Fills the DeliveryDetails DataSet with a supplied SqlConnection with a Where Condition
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intDeliveryID As Integer, ByVal intOrderID As Integer)
        Try
            Dim strSql As String
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] " & _
               "FROM [DeliveryDetails] " & _
               "WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

            ' Runs the fixed two-key query on the caller's connection. Its open or closed state
            ' after the call is the same as before.
            Using cmSelect As New SqlCommand(strSql, scConnection)
                cmSelect.CommandTimeout = 15
                ' Integer values give the parameters SqlDbType.Int, matching the two key-column
                ' comparisons above.
                cmSelect.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                cmSelect.Parameters.AddWithValue("@OrderID", intOrderID)

                Using daAdapter As New SqlDataAdapter(cmSelect)
                    daAdapter.Fill(dsDataSet, "DeliveryDetails")
                End Using
            End Using

        Catch myEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " + ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Fills the DeliveryDetails DataSet with a supplied SqlConnection with a Where Condition
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intDeliveryID As Integer, ByVal intOrderID As Integer)
        Try
            Dim strSql As String
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] " & _
               "FROM [DeliveryDetails] " & _
               "WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID " & _
               "ORDER BY " & SafeOrderBy(strOrderBy)

            ' Same fixed filter as the overload above, with the checked sort appended after it.
            Using cmSelect As New SqlCommand(strSql, scConnection)
                cmSelect.CommandTimeout = 15
                cmSelect.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                cmSelect.Parameters.AddWithValue("@OrderID", intOrderID)

                Using daAdapter As New SqlDataAdapter(cmSelect)
                    daAdapter.Fill(dsDataSet, "DeliveryDetails")
                End Using
            End Using

        Catch myEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " + ex.Message, ex)

        End Try
    End Sub


    ''' <summary>
    ''' Fills the DeliveryDetails DataSet with a supplied SqlConnection and SqlTransaction without the Where condition and Sorting
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSql As String
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] " & _
               "FROM [DeliveryDetails]"
            ' The command is enlisted in the caller's transaction, which SqlClient requires when
            ' that connection has a pending local transaction. The read can then see changes not
            ' yet committed in that transaction. Commit and rollback stay with the caller.
            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmSelect.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmSelect)
                    ' Because it runs inside the caller's transaction, a failure here does not
                    ' roll the transaction back. The caller decides after catching the
                    ' ApplicationException.
                    daAdapter.Fill(dsDataSet, "DeliveryDetails")
                End Using
            End Using


        Catch myEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " + ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Fills the DeliveryDetails DataSet with a supplied SqlConnection and SqlTransaction and Sorting
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSql As String
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] " & _
               "FROM [DeliveryDetails] " & _
               "ORDER BY " & SafeOrderBy(strOrderBy)

            ' Same enlistment as the unsorted transaction overload, with the checked sort applied.
            ' An invalid sort throws before the command is created.
            Using cmSelect As New SqlCommand(strSql, scConnection, stTransaction)
                cmSelect.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(cmSelect)
                    ' Rows are added to any existing DeliveryDetails table, as in every overload,
                    ' whether or not a transaction is in use.
                    daAdapter.Fill(dsDataSet, "DeliveryDetails")
                End Using
            End Using


        Catch myEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " + ex.Message, ex)

        End Try
    End Sub


End Class
