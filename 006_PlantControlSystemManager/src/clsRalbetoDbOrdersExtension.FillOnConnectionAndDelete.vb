' Reads rows of the OrdersExtension table into a caller's DataSet and deletes rows from that
' table, through many overloads that build their SQL text on the fly. Overloads that take a
' parameter array turn each parameter's name, minus its '@', into a bracketed column name and join
' the resulting conditions with AND. The "Like" variants compare string values with LIKE and other
' values with '='. Sort variants append ORDER BY with the result of OrderByTerm, and overloads
' differ in whether the caller supplies the connection and transaction. Every failure except
' ThreadAbortException is rethrown wrapped in an ApplicationException that keeps the original as
' its inner exception.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbOrdersExtension
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                    ByVal scConnection As SqlConnection, _
                    ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            ' Collects one condition per parameter; the conditions are joined with AND, so a row
            ' must satisfy all of them.
            Dim astrWhere As New List(Of String)

            strSelect = "SELECT " & _
                        "[OrderExtensionID], " & _
                        "[OrderID], " & _
                        "[OrderSource] " & _
                        "FROM [OrdersExtension]"

            ' A name without the leading '@' is rejected before any SQL runs, because the same
            ' name is used as the placeholder in the command text and must match the SqlParameter
            ' attached to the command.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName)
                End If

                ' Only values whose runtime type is String use LIKE, so the caller supplies any
                ' wildcards in the value itself. For example "@OrderSource" with value "A%" gives
                ' "[OrderSource] LIKE @OrderSource", while "@OrderID" with an Integer gives
                ' "[OrderID] = @OrderID". A DBNull or Nothing value is not a String, so it takes
                ' the '=' branch.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so a name such as "@OrderID@"
                    ' still yields the column [OrderID].
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With two parameters this appends " WHERE [OrderID] = @OrderID AND [OrderSource] LIKE
            ' @OrderSource". With an empty parameter array no WHERE is added and the whole table
            ' is read.
            If astrWhere.Count > 0 Then strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSelect, scConnection)
                ' The timeout is in seconds; a query running longer than 15 seconds fails and
                ' reaches the Catch below.
                scCommand.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached, and their names match the
                ' placeholders written into the WHERE text above.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Rows go into the DataSet table named "OrdersExtension", which SqlDataAdapter
                    ' creates if it is missing. A closed connection is opened for the Fill and
                    ' closed again, while an open one is left open.
                    daAdapter.Fill(dsDataSet, "OrdersExtension")
                End Using
            End Using
        Catch ex As ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not converted into an
            ' ApplicationException by the general handler below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is added to the
            ' text, for callers that catch ApplicationException.
            Throw New ApplicationException( _
            "clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table " & _
            """OrdersExtension"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same filtering as FillLike, but the result is ordered by the term that OrderByTerm returns
    ''' for strOrderBy.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                    ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, _
                    ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSelect = "SELECT " & _
                        "[OrderExtensionID], " & _
                        "[OrderID], " & _
                        "[OrderSource] " & _
                        "FROM [OrdersExtension]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' ORDER BY is added only after the optional WHERE clause, because SQL requires that
            ' order; with no parameters the text becomes "... FROM [OrdersExtension] ORDER BY "
            ' followed by the term.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "OrdersExtension")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table " & _
            """OrdersExtension"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the rows whose OrderExtensionID equals the given value, with no transaction; if no row
    ''' matches, the target table simply gains no rows.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                    ByVal scConnection As SqlConnection, _
                    ByVal intOrderExtensionID As Integer)
        Try
            Dim strSelect As String
            strSelect = "SELECT " & _
                        "[OrderExtensionID], " & _
                        "[OrderID], " & _
                        "[OrderSource] " & _
                        "FROM [OrdersExtension] " & _
                        "WHERE [OrderExtensionID] = @OrderExtensionID"

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, so the value is sent
                ' as a parameter and not concatenated into the text.
                scCommand.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "OrdersExtension")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table " & _
            """OrdersExtension"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the rows with the given OrderExtensionID, sorted by the OrderByTerm result, in a
    ''' single fixed statement.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                    ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, _
                    ByVal intOrderExtensionID As Integer)
        Try
            Dim strSelect As String
            ' The WHERE and ORDER BY parts are fixed in one string here, so the spaces at the end
            ' of each piece keep the keywords apart.
            strSelect = "SELECT " & _
                        "[OrderExtensionID], " & _
                        "[OrderID], " & _
                        "[OrderSource] " & _
                        "FROM [OrdersExtension] " & _
                        "WHERE [OrderExtensionID] = @OrderExtensionID " & _
                        "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "OrdersExtension")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table " & _
                """OrdersExtension"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every row of OrdersExtension, unfiltered, inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction)
        Try
            Dim strSelect As String
            strSelect = "SELECT " & _
                        "[OrderExtensionID], " & _
                        "[OrderID], " & _
                        "[OrderSource] " & _
                        "FROM [OrdersExtension]"

            ' SqlClient requires a transaction passed to a command to belong to the same
            ' connection; a mismatch makes the Fill throw, and that error is then wrapped by the
            ' Catch below.
            Using scCommand As New SqlCommand(strSelect, _
                    scConnection, _
                    stTransaction)
                scCommand.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "OrdersExtension")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table " & _
            """OrdersExtension"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every row inside the caller's transaction, ordered by the OrderByTerm result.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                    ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction)
        Try
            Dim strSelect As String
            strSelect = "SELECT " & _
                        "[OrderExtensionID], " & _
                        "[OrderID], " & _
                        "[OrderSource] " & _
                        "FROM [OrdersExtension] " & _
                        "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSelect, _
                    scConnection, _
                    stTransaction)
                scCommand.CommandTimeout = 15

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "OrdersExtension")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table " & _
            """OrdersExtension"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters by parameters inside the caller's transaction using equality only, so string values
    ''' are matched exactly and no LIKE is used.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSelect = "SELECT " & _
                        "[OrderExtensionID], " & _
                        "[OrderID], " & _
                        "[OrderSource] " & _
                        "FROM [OrdersExtension]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName)
                End If

                ' Unlike the Like variants, this always writes '='; a value such as "A%" matches
                ' only the literal text "A%".
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSelect, _
                    scConnection, _
                    stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "OrdersExtension")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table " & _
            """OrdersExtension"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality-only filtering inside the caller's transaction, ordered by the OrderByTerm result.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                    ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSelect = "SELECT " & _
                        "[OrderExtensionID], " & _
                        "[OrderID], " & _
                        "[OrderSource] " & _
                        "FROM [OrdersExtension]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName)
                End If

                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' The sort term follows the WHERE clause, or the FROM clause when no parameters were
            ' given.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSelect, _
                    scConnection, _
                    stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "OrdersExtension")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table " & _
            """OrdersExtension"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inside the caller's transaction, string-valued parameters use LIKE and all other values use
    ''' '='.
    ''' </summary>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSelect = "SELECT " & _
                        "[OrderExtensionID], " & _
                        "[OrderID], " & _
                        "[OrderSource] " & _
                        "FROM [OrdersExtension]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' An empty parameter array leaves the statement unfiltered, so the whole table is read
            ' within the transaction.
            If astrWhere.Count > 0 Then strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSelect, _
                    scConnection, _
                    stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "OrdersExtension")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table " & _
            """OrdersExtension"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE/equality filtering inside the caller's transaction, followed by ordering on the
    ''' OrderByTerm result.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                    ByVal strOrderBy As String, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSelect = "SELECT " & _
                        "[OrderExtensionID], " & _
                        "[OrderID], " & _
                        "[OrderSource] " & _
                        "FROM [OrdersExtension]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then strSelect &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' ORDER BY is added after the optional WHERE clause, as SQL requires.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSelect, _
                    scConnection, _
                    stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "OrdersExtension")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table " & _
            """OrdersExtension"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the rows with the given OrderExtensionID within the caller's transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal intOrderExtensionID As Integer)
        Try
            Dim strSelect As String
            strSelect = "SELECT " & _
                        "[OrderExtensionID], " & _
                        "[OrderID], " & _
                        "[OrderSource] " & _
                        "FROM [OrdersExtension] " & _
                        "WHERE [OrderExtensionID] = @OrderExtensionID"

            Using scCommand As New SqlCommand(strSelect, _
                    scConnection, _
                    stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "OrdersExtension")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table " & _
            """OrdersExtension"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows with the given OrderExtensionID on a connection this method opens and
    ''' closes itself, so the delete runs outside any caller transaction.
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal intOrderExtensionID As Integer)
        Try
            Dim strDelete As String
            strDelete = "DELETE FROM [OrdersExtension] " & _
                        "WHERE [OrderExtensionID] = @OrderExtensionID"

            ' The connection string comes from modGlobals.Connection, so this overload needs no
            ' connection argument from the caller.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strDelete, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)
                    ' The affected-row count is discarded; deleting an ID that does not exist
                    ' completes without error.
                    scCommand.ExecuteNonQuery()
                End Using
                ' Using would dispose the connection anyway; the explicit Close runs only on the
                ' success path.
                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbOrdersExtension.Delete: Error deleting data from table " & _
            """OrdersExtension"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows matching every parameter, using '=' for each, on a connection this method
    ''' opens itself.
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strDelete As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)
            strDelete = "DELETE FROM [OrdersExtension]"

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                ' The names are checked after the connection is opened; a bad name throws inside
                ' the Using, which still closes the connection.
                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                         spParam.ParameterName)
                    End If

                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next
                ' With an empty parameter array no WHERE is added and the statement deletes every
                ' row in OrdersExtension.
                If astrWhere.Count > 0 Then strDelete &= " WHERE " & Join(astrWhere.ToArray, " AND ")

                Using scCommand As New SqlCommand(strDelete, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    ' ExecuteNonQuery needs the connection opened above; the number of deleted
                    ' rows is not returned.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbOrdersExtension.Delete: Error deleting data from table " & _
            """OrdersExtension"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by OrderExtensionID on the caller's connection. ExecuteNonQuery does not open the
    ''' connection, so it must already be open.
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, _
                    ByVal intOrderExtensionID As Integer)
        Try
            Dim strDelete As String
            strDelete = "DELETE FROM [OrdersExtension] " & _
                        "WHERE [OrderExtensionID] = @OrderExtensionID"


            Using scCommand As New SqlCommand(strDelete, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)
                ' Failure to match any row is not an error; zero affected rows is ignored.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbOrdersExtension.Delete: Error deleting data from table " & _
            """OrdersExtension"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes rows matching all parameters, each compared with '=', on the caller's connection,
    ''' which must already be open.
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, _
                    ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strDelete As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)
            strDelete = "DELETE FROM [OrdersExtension]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & _
                     spParam.ParameterName)
                End If

                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the statement has no WHERE and removes every row of the table.
            If astrWhere.Count > 0 Then strDelete &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strDelete, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbOrdersExtension.Delete: Error deleting data from table " & _
            """OrdersExtension"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by OrderExtensionID within the caller's transaction, so the removal is committed or
    ''' rolled back with the caller's other work.
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal intOrderExtensionID As Integer)
        Try
            Dim strDelete As String
            strDelete = "DELETE FROM [OrdersExtension] " & _
                        "WHERE [OrderExtensionID] = @OrderExtensionID"

            Using scCommand As New SqlCommand(strDelete, _
                    scConnection, _
                    stTransaction)
                scCommand.CommandTimeout = 15
                ' The ID is bound as a parameter whose type is inferred from the Integer argument.
                scCommand.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbOrdersExtension.Delete: Error deleting data from table " & _
            """OrdersExtension"": " & _
            ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes rows matching all parameters, each compared with '=', inside the caller's
    ''' transaction on its open connection.
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strDelete As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)
            strDelete = "DELETE FROM [OrdersExtension]"

            ' Each name must start with '@' because it serves as both the placeholder and, once
            ' trimmed, the bracketed column name.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & _
                     spParam.ParameterName)
                End If

                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' An empty parameter array yields an unfiltered DELETE of the whole table within the
            ' transaction.
            If astrWhere.Count > 0 Then strDelete &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strDelete, _
                    scConnection, _
                    stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                ' Runs inside the caller's transaction, so the rows are removed for good only when
                ' the caller commits.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
            "clsRalbetoDbOrdersExtension.Delete: Error deleting data from table " & _
            """OrdersExtension"": " & _
            ex.Message, ex)
        End Try
    End Sub

End Class
