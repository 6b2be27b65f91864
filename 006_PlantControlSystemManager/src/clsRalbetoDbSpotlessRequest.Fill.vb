Imports System.Reflection
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSpotlessRequest

#Region "Fill Methods"

    Private Const ORDER_BY_ITEM As String = "(\[[^\[\]]+\]|\w+)(\.(\[[^\[\]]+\]|\w+))*(\s+(ASC|DESC))?"
    ''' <summary>
    ''' Anchored at both ends, so the whole string must be a comma-separated list of keys and
    ''' nothing else. "[RequestDate] DESC, CompanyCode" passes. An empty string, a function call,
    ''' parentheses or a trailing comma fail. A bare number such as "2" also passes because \w
    ''' covers digits, and SQL Server then sorts by the second selected column.
    ''' </summary>
    Private Const ORDER_BY_PATTERN As String = "^\s*" & ORDER_BY_ITEM & "(\s*,\s*" & ORDER_BY_ITEM & ")*\s*$"

    ''' <summary>
    ''' Checks that the order by parameter only holds column names with an optional sort direction.
    ''' </summary>
    ''' <param name="strOrderBy">Used as order by parameter.</param>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' IgnoreCase lets "desc" and "Asc" through. Nothing is rejected here rather than passed to
        ' Regex.IsMatch, which would raise ArgumentNullException instead of this message.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, ORDER_BY_PATTERN, RegexOptions.IgnoreCase) Then
            ' Every caller builds its SQL inside its own Try, so this reaches callers as the
            ' InnerException of an ApplicationException, not as an ArgumentException.
            Throw New ArgumentException("Invalid ORDER BY clause: " + strOrderBy)
        End If
        ' Returned unchanged so the call can sit inline in the concatenation. No quoting is added,
        ' so the text goes into the statement exactly as the caller wrote it.
        Return strOrderBy
    End Function

    ''' <summary>
    ''' Retrieves the specified record from [SpotlessRequest] using the Connection.RalbetoConnectionString
    ''' and places it into the supplied DataTable.
    ''' Returns all fields from the table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance into which the record will be stored.</param>
    ''' <param name="guidSpotlessRequestID">Value to use for [SpotlessRequestID].</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal guidSpotlessRequestID As System.Guid)

        ' This overload owns its connection. It opens one from Connection.RalbetoConnectionString, and
        ' the Using blocks dispose it, the command and the adapter even when Fill throws.
        ' ThreadAbortException is rethrown as itself, and every other failure becomes an
        ' ApplicationException with the original as InnerException. The message text names Fill in
        ' every overload, so only the stack trace shows which overload failed.
        Try
            ' Craft the SELECT SQL statement
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessRequestID], " & _
                "[RequestType], " & _
                "[RequestDate], " & _
                "[RequestOrderID], " & _
                "[RequestTotal], " & _
                "[ShipToName], " & _
                "[ShipToDeliverTo], " & _
                "[ShipToStreet], " & _
                "[ShipToCity], " & _
                "[ShipToState], " & _
                "[ShipToPostalCode], " & _
                "[ShipToCountry], " & _
                "[BillToName], " & _
                "[PaymentTerm], " & _
                "[CompanyCode], " & _
                "[SpotlessOrderID], " & _
                "[Created] " & _
                "FROM [SpotlessRequest] " & _
                "WHERE " & _
                "[SpotlessRequestID] = @SpotlessRequestID"

            ' Prepare the connection
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)

                ' The adapter would open a closed connection itself. Opening it here makes
                ' connection failures surface before the command is built.
                sqlConn.Open()

                ' Prepare the command
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)

                    ' Fifteen seconds is half ADO.NET's 30-second default. AddWithValue below
                    ' infers UniqueIdentifier from the Guid, so the id comparison needs no
                    ' conversion on the server.
                    sqlCmd.CommandTimeout = 15

                    ' Add the parameters
                    sqlCmd.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)

                    ' Connect the adapter to the command and fill the table
                    Using daDataAdapter As New SqlDataAdapter(sqlCmd)
                        daDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                    End Using

                End Using

                ' The Using block closes the connection too, including when Fill throws. This call
                ' runs only on the success path.
                sqlConn.Close()

            End Using

        Catch tExp As Threading.ThreadAbortException

            'rethrow this exception
            Throw

        Catch Exp As Exception

            ' Wrap the exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " + Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' Retrieves the specified record from [SpotlessRequest] using the Connection.RalbetoConnectionString
    ''' and places it into the supplied DataTable sorted according to the order by parameter.
    ''' Returns all fields from the table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance into which the record will be stored.</param>
    ''' <param name="guidSpotlessRequestID">Value to use for [SpotlessRequestID].</param>
    ''' <param name="strOrderBy">Used as order by parameter.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                           ByVal strOrderBy As String, _
                           ByVal guidSpotlessRequestID As System.Guid)

        ' Connection handling is the same as in the Fill above. CheckOrderBy runs while the SQL
        ' string is built, before any connection is opened, so an invalid clause fails without a
        ' round trip to the server.
        Try
            ' Craft the SELECT SQL statement
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessRequestID], " & _
                "[RequestType], " & _
                "[RequestDate], " & _
                "[RequestOrderID], " & _
                "[RequestTotal], " & _
                "[ShipToName], " & _
                "[ShipToDeliverTo], " & _
                "[ShipToStreet], " & _
                "[ShipToCity], " & _
                "[ShipToState], " & _
                "[ShipToPostalCode], " & _
                "[ShipToCountry], " & _
                "[BillToName], " & _
                "[PaymentTerm], " & _
                "[CompanyCode], " & _
                "[SpotlessOrderID], " & _
                "[Created] " & _
                "FROM [SpotlessRequest] " & _
                "WHERE " & _
                "[SpotlessRequestID] = @SpotlessRequestID " & _
                "ORDER BY " + CheckOrderBy(strOrderBy)
            ' Prepare the connection
            Using sqlConn As New SqlConnection(Connection.RalbetoConnectionString)

                sqlConn.Open()

                ' Prepare the command
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)

                    sqlCmd.CommandTimeout = 15

                    ' Add the parameters
                    sqlCmd.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)

                    ' Connect the adapter to the command and fill the table
                    Using daDataAdapter As New SqlDataAdapter(sqlCmd)
                        ' Same table and merge rules as the unsorted Fill. Only rows sharing the
                        ' given id are sorted.
                        daDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                    End Using

                End Using

                sqlConn.Close()

            End Using

        Catch tExp As Threading.ThreadAbortException

            'rethrow this exception
            Throw

        Catch Exp As Exception

            ' Wrap the exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " + Exp.Message, Exp)

        End Try

    End Sub


    ''' <summary>
    ''' Retrieves all records from [SpotlessRequest] using the supplied Connection
    ''' and places them into the supplied DataTable.
    ''' Returns all fields from the table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance into which the record will be stored.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection)

        ' The caller owns scConnection, and it is neither opened explicitly nor disposed here. The
        ' adapter opens a closed connection for the duration of Fill and closes it again, and it
        ' leaves an already open connection open. There is no WHERE, so every row in the table is
        ' read.
        Try
            ' Craft the SELECT SQL statement
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessRequestID], " & _
                "[RequestType], " & _
                "[RequestDate], " & _
                "[RequestOrderID], " & _
                "[RequestTotal], " & _
                "[ShipToName], " & _
                "[ShipToDeliverTo], " & _
                "[ShipToStreet], " & _
                "[ShipToCity], " & _
                "[ShipToState], " & _
                "[ShipToPostalCode], " & _
                "[ShipToCountry], " & _
                "[BillToName], " & _
                "[PaymentTerm], " & _
                "[CompanyCode], " & _
                "[SpotlessOrderID], " & _
                "[Created] " & _
                "FROM [SpotlessRequest]"
            ' Prepare the command
            Using sqlCmd As New SqlCommand(strSQL, scConnection)

                ' A full-table read that runs past 15 seconds raises a SqlException, which the
                ' Catch wraps.
                sqlCmd.CommandTimeout = 15

                ' Connect the adapter to the command and fill the table
                Using daDataAdapter As New SqlDataAdapter(sqlCmd)
                    daDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                End Using
            End Using

        Catch tExp As Threading.ThreadAbortException

            'rethrow this exception
            Throw

        Catch Exp As Exception

            ' Wrap the exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " + Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' Retrieves all records from [SpotlessRequest] using the supplied Connection
    ''' and places them into the supplied DataTable sorted according to the order by parameter.
    ''' Returns all fields from the table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance into which the record will be stored.</param>
    ''' <param name="strOrderBy">Used as order by parameter.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                           ByVal strOrderBy As String, _
                           ByVal scConnection As SqlConnection)

        ' Caller-owned connection as in the Fill above. The whole table is read and returned in
        ' the order CheckOrderBy has accepted.
        Try
            ' Craft the SELECT SQL statement
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessRequestID], " & _
                "[RequestType], " & _
                "[RequestDate], " & _
                "[RequestOrderID], " & _
                "[RequestTotal], " & _
                "[ShipToName], " & _
                "[ShipToDeliverTo], " & _
                "[ShipToStreet], " & _
                "[ShipToCity], " & _
                "[ShipToState], " & _
                "[ShipToPostalCode], " & _
                "[ShipToCountry], " & _
                "[BillToName], " & _
                "[PaymentTerm], " & _
                "[CompanyCode], " & _
                "[SpotlessOrderID], " & _
                "[Created] " & _
                "FROM [SpotlessRequest] ORDER BY " + CheckOrderBy(strOrderBy)

            ' Prepare the command
            Using sqlCmd As New SqlCommand(strSQL, scConnection)

                sqlCmd.CommandTimeout = 15

                ' Connect the adapter to the command and fill the table
                Using daDataAdapter As New SqlDataAdapter(sqlCmd)
                    daDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                End Using
            End Using

        Catch tExp As Threading.ThreadAbortException

            'rethrow this exception
            Throw

        Catch Exp As Exception

            ' Wrap the exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " + Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' Retrieves record(s) from [SpotlessRequest] according to supplied SqlParameters using the supplied Connection
    ''' and places it into the supplied DataTable.
    ''' Returns all fields from the table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance into which the record will be stored.</param>
    ''' <param name="aspParams">SqlParameters to add to the SELECT statement.
    ''' A list of table fields & SqlParameters joined by AND is ultimately
    ''' added to the SELECT statement's WHERE clause.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal ParamArray aspParams As SqlParameter())

        ' Every overload selects the same 17 columns in the same order, so a table filled by
        ' different overloads keeps one shape. A change to this list has to be made in all of
        ' them.
        Try
            ' Craft the SELECT SQL statement
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessRequestID], " & _
                "[RequestType], " & _
                "[RequestDate], " & _
                "[RequestOrderID], " & _
                "[RequestTotal], " & _
                "[ShipToName], " & _
                "[ShipToDeliverTo], " & _
                "[ShipToStreet], " & _
                "[ShipToCity], " & _
                "[ShipToState], " & _
                "[ShipToPostalCode], " & _
                "[ShipToCountry], " & _
                "[BillToName], " & _
                "[PaymentTerm], " & _
                "[CompanyCode], " & _
                "[SpotlessOrderID], " & _
                "[Created] " & _
                "FROM [SpotlessRequest]"
            Dim spParam As SqlParameter
            Dim alWhereParams As New List(Of String)

            For Each spParam In aspParams
                ' The name serves both as the T-SQL variable and, once stripped, as the column, so
                ' it must start with '@'. A Nothing entry in aspParams raises
                ' NullReferenceException on this line, and the Catch wraps it like any other
                ' failure.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                alWhereParams.Add("[" + spParam.ParameterName.Trim(New Char() {CChar("@")}) + "] = " + spParam.ParameterName)
            Next
            ' With no parameters the WHERE is left out and every row is returned. Two parameters
            ' give "WHERE [CompanyCode] = @CompanyCode AND [PaymentTerm] = @PaymentTerm". A DBNull
            ' value compared with "=" matches no rows while ANSI_NULLS is ON, the SQL Server
            ' default.
            If alWhereParams.Count > 0 Then
                strSQL += " WHERE " + Join(alWhereParams.ToArray, " AND ")
            End If

            ' Prepare the command
            Using sqlCmd As New SqlCommand(strSQL, scConnection)

                ' The caller's SqlParameter objects are added to this command's collection below.
                ' ADO.NET lets a parameter belong to only one collection at a time, and disposing
                ' the command does not detach them, so passing the same instances to a later call
                ' can raise ArgumentException.
                sqlCmd.CommandTimeout = 15

                ' Add the parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Connect the adapter to the command and fill the table
                Using daDataAdapter As New SqlDataAdapter(sqlCmd)
                    daDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                End Using

            End Using

        Catch tExp As Threading.ThreadAbortException

            'rethrow this exception
            Throw

        Catch Exp As Exception

            ' Wrap the exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " + Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' Retrieves record(s) from [SpotlessRequest] according to supplied SqlParameters using the supplied Connection
    ''' and places it into the supplied DataTable sorted according to the order by parameter.
    ''' Returns all fields from the table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance into which the record will be stored.</param>
    ''' <param name="strOrderBy">Used as order by parameter.</param>
    ''' <param name="aspParams">SqlParameters to add to the SELECT statement.
    ''' A list of table fields & SqlParameters joined by AND is ultimately
    ''' added to the SELECT statement's WHERE clause.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                           ByVal strOrderBy As String, _
                           ByVal scConnection As SqlConnection, _
                           ByVal ParamArray aspParams As SqlParameter())

        ' The WHERE is built exactly as in Fill, and ORDER BY is appended after it to follow T-SQL
        ' clause order.
        Try
            ' Craft the SELECT SQL statement
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessRequestID], " & _
                "[RequestType], " & _
                "[RequestDate], " & _
                "[RequestOrderID], " & _
                "[RequestTotal], " & _
                "[ShipToName], " & _
                "[ShipToDeliverTo], " & _
                "[ShipToStreet], " & _
                "[ShipToCity], " & _
                "[ShipToState], " & _
                "[ShipToPostalCode], " & _
                "[ShipToCountry], " & _
                "[BillToName], " & _
                "[PaymentTerm], " & _
                "[CompanyCode], " & _
                "[SpotlessOrderID], " & _
                "[Created] " & _
                "FROM [SpotlessRequest]"
            Dim spParam As SqlParameter
            Dim alWhereParams As New List(Of String)

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                alWhereParams.Add("[" + spParam.ParameterName.Trim(New Char() {CChar("@")}) + "] = " + spParam.ParameterName)
            Next
            If alWhereParams.Count > 0 Then
                strSQL += " WHERE " + Join(alWhereParams.ToArray, " AND ")
            End If

            ' This runs only after the parameter loop, so a bad parameter name is reported before
            ' a bad sort clause.
            strSQL += " ORDER BY " + CheckOrderBy(strOrderBy)

            ' Prepare the command
            Using sqlCmd As New SqlCommand(strSQL, scConnection)

                sqlCmd.CommandTimeout = 15

                ' Add the parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Connect the adapter to the command and fill the table
                Using daDataAdapter As New SqlDataAdapter(sqlCmd)
                    daDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                End Using

            End Using

        Catch tExp As Threading.ThreadAbortException

            'rethrow this exception
            Throw

        Catch Exp As Exception

            ' Wrap the exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " + Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' Retrieves record(s) from [SpotlessRequest] according to supplied SqlParameters using the supplied Connection
    ''' and places it into the supplied DataTable.
    ''' Returns all fields from the table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance into which the record will be stored.</param>
    ''' <param name="aspParams">SqlParameters to add to the SELECT statement.
    ''' A list of table fields & SqlParameters joined by AND is ultimately
    ''' added to the SELECT statement's WHERE clause. Uses "LIKE" if the parameter's
    ''' value is a string.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal ParamArray aspParams As SqlParameter())

        ' Same as the parameter Fill on a caller-owned connection, except that the comparison
        ' operator is chosen per parameter from the runtime type of its value.
        Try
            ' Craft the SELECT SQL statement
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessRequestID], " & _
                "[RequestType], " & _
                "[RequestDate], " & _
                "[RequestOrderID], " & _
                "[RequestTotal], " & _
                "[ShipToName], " & _
                "[ShipToDeliverTo], " & _
                "[ShipToStreet], " & _
                "[ShipToCity], " & _
                "[ShipToState], " & _
                "[ShipToPostalCode], " & _
                "[ShipToCountry], " & _
                "[BillToName], " & _
                "[PaymentTerm], " & _
                "[CompanyCode], " & _
                "[SpotlessOrderID], " & _
                "[Created] " & _
                "FROM [SpotlessRequest]"
            Dim spParam As SqlParameter
            Dim alWhereParams As New List(Of String)

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' Only a value whose runtime type is String gets LIKE. SqlString, DBNull, Nothing
                ' and every non-text value fall through to "=". The caller supplies any wildcards:
                ' "Sm%" matches values starting with "Sm". A % or _ inside the value acts as a
                ' wildcard, not as a literal character.
                If TypeOf spParam.Value Is String Then
                    alWhereParams.Add("[" + spParam.ParameterName.Trim(New Char() {CChar("@")}) + "] LIKE " + spParam.ParameterName)
                Else
                    alWhereParams.Add("[" + spParam.ParameterName.Trim(New Char() {CChar("@")}) + "] = " + spParam.ParameterName)
                End If
            Next
            If alWhereParams.Count > 0 Then
                strSQL += " WHERE " + Join(alWhereParams.ToArray, " AND ")
            End If

            ' Prepare the command
            Using sqlCmd As New SqlCommand(strSQL, scConnection)

                sqlCmd.CommandTimeout = 15

                ' Add the parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Connect the adapter to the command and fill the table
                Using daDataAdapter As New SqlDataAdapter(sqlCmd)
                    daDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                End Using
            End Using

        Catch tExp As Threading.ThreadAbortException

            'rethrow this exception
            Throw

        Catch Exp As Exception

            ' Wrap the exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " + Exp.Message, Exp)

        End Try

    End Sub


    ''' <summary>
    ''' Retrieves record(s) from [SpotlessRequest] according to supplied SqlParameters using the supplied Connection
    ''' and places it into the supplied DataTable sorted according to the order by parameter.
    ''' Returns all fields from the table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance into which the record will be stored.</param>
    ''' <param name="strOrderBy">Used as order by parameter.</param>
    ''' <param name="aspParams">SqlParameters to add to the SELECT statement.
    ''' A list of table fields & SqlParameters joined by AND is ultimately
    ''' added to the SELECT statement's WHERE clause. Uses "LIKE" if the parameter's
    ''' value is a string.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                           ByVal strOrderBy As String, _
                           ByVal scConnection As SqlConnection, _
                           ByVal ParamArray aspParams As SqlParameter())

        ' FillLike with a sort. Parameter names are checked before the order clause, and either
        ' failure is wrapped by the Catch.
        Try
            ' Craft the SELECT SQL statement
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessRequestID], " & _
                "[RequestType], " & _
                "[RequestDate], " & _
                "[RequestOrderID], " & _
                "[RequestTotal], " & _
                "[ShipToName], " & _
                "[ShipToDeliverTo], " & _
                "[ShipToStreet], " & _
                "[ShipToCity], " & _
                "[ShipToState], " & _
                "[ShipToPostalCode], " & _
                "[ShipToCountry], " & _
                "[BillToName], " & _
                "[PaymentTerm], " & _
                "[CompanyCode], " & _
                "[SpotlessOrderID], " & _
                "[Created] " & _
                "FROM [SpotlessRequest]"
            Dim spParam As SqlParameter
            Dim alWhereParams As New List(Of String)

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' Same rule as FillLike: only a String value gets LIKE, and any % or _ it holds
                ' acts as a wildcard.
                If TypeOf spParam.Value Is String Then
                    alWhereParams.Add("[" + spParam.ParameterName.Trim(New Char() {CChar("@")}) + "] LIKE " + spParam.ParameterName)
                Else
                    alWhereParams.Add("[" + spParam.ParameterName.Trim(New Char() {CChar("@")}) + "] = " + spParam.ParameterName)
                End If
            Next
            If alWhereParams.Count > 0 Then
                strSQL += " WHERE " + Join(alWhereParams.ToArray, " AND ")
            End If

            strSQL += " ORDER BY " + CheckOrderBy(strOrderBy)

            ' Prepare the command
            Using sqlCmd As New SqlCommand(strSQL, scConnection)

                sqlCmd.CommandTimeout = 15

                ' Add the parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Connect the adapter to the command and fill the table
                Using daDataAdapter As New SqlDataAdapter(sqlCmd)
                    daDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                End Using
            End Using

        Catch tExp As Threading.ThreadAbortException

            'rethrow this exception
            Throw

        Catch Exp As Exception

            ' Wrap the exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " + Exp.Message, Exp)

        End Try

    End Sub

#If Not PocketPC Then

    ''' <summary>
    ''' Retrieves the specified record from [SpotlessRequest] using a supplied Connection
    ''' and places it into the supplied DataTable.
    ''' Returns all fields from the table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance into which the record will be stored.</param>
    ''' <param name="scConnection">A valid SqlClient Connection used to retrieve the data.</param>
    ''' <param name="guidSpotlessRequestID">Value to use for [SpotlessRequestID].</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal guidSpotlessRequestID As System.Guid)

        ' The overloads from here to the end of the region exist only when the PocketPC
        ' compilation constant is not defined. This one reads a single id over a caller-owned
        ' connection, which is opened by the adapter if closed and left open if it was open.
        Try
            ' Craft the SELECT SQL statement
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessRequestID], " & _
                "[RequestType], " & _
                "[RequestDate], " & _
                "[RequestOrderID], " & _
                "[RequestTotal], " & _
                "[ShipToName], " & _
                "[ShipToDeliverTo], " & _
                "[ShipToStreet], " & _
                "[ShipToCity], " & _
                "[ShipToState], " & _
                "[ShipToPostalCode], " & _
                "[ShipToCountry], " & _
                "[BillToName], " & _
                "[PaymentTerm], " & _
                "[CompanyCode], " & _
                "[SpotlessOrderID], " & _
                "[Created] " & _
                "FROM [SpotlessRequest] " & _
                "WHERE " & _
                "[SpotlessRequestID] = @SpotlessRequestID"

            ' Prepare the command
            Using sqlCmd As New SqlCommand(strSQL, scConnection)

                ' AddWithValue below infers UniqueIdentifier from the Guid.
                sqlCmd.CommandTimeout = 15

                ' Add the parameters
                sqlCmd.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)

                ' Connect the adapter to the command and fill the table
                Using daDataAdapter As New SqlDataAdapter(sqlCmd)
                    daDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                End Using
            End Using

        Catch tExp As Threading.ThreadAbortException

            'rethrow this exception
            Throw

        Catch Exp As Exception

            ' Wrap the exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " + Exp.Message, Exp)

        End Try

    End Sub


    ''' <summary>
    ''' Retrieves the specified record from [SpotlessRequest] using the supplied Connection
    ''' and places it into the supplied DataTable sorted according to the order by parameter.
    ''' Returns all fields from the table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance into which the record will be stored.</param>
    ''' <param name="scConnection">A valid SqlClient Connection used to retrieve the data.</param>
    ''' <param name="guidSpotlessRequestID">Value to use for [SpotlessRequestID].</param>
    ''' <param name="strOrderBy">Used as order by parameter.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                           ByVal strOrderBy As String, _
                           ByVal scConnection As SqlConnection, _
                           ByVal guidSpotlessRequestID As System.Guid)

        ' Same as the Fill above with a sort. The order clause is checked before the connection is
        ' touched.
        Try
            ' Craft the SELECT SQL statement
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessRequestID], " & _
                "[RequestType], " & _
                "[RequestDate], " & _
                "[RequestOrderID], " & _
                "[RequestTotal], " & _
                "[ShipToName], " & _
                "[ShipToDeliverTo], " & _
                "[ShipToStreet], " & _
                "[ShipToCity], " & _
                "[ShipToState], " & _
                "[ShipToPostalCode], " & _
                "[ShipToCountry], " & _
                "[BillToName], " & _
                "[PaymentTerm], " & _
                "[CompanyCode], " & _
                "[SpotlessOrderID], " & _
                "[Created] " & _
                "FROM [SpotlessRequest] " & _
                "WHERE " & _
                "[SpotlessRequestID] = @SpotlessRequestID " & _
                "ORDER BY " + CheckOrderBy(strOrderBy)

            ' Prepare the command
            Using sqlCmd As New SqlCommand(strSQL, scConnection)

                sqlCmd.CommandTimeout = 15

                ' Add the parameters
                sqlCmd.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)

                ' Connect the adapter to the command and fill the table
                Using daDataAdapter As New SqlDataAdapter(sqlCmd)
                    daDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                End Using
            End Using

        Catch tExp As Threading.ThreadAbortException

            'rethrow this exception
            Throw

        Catch Exp As Exception

            ' Wrap the exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " + Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' Retrieves all records from [SpotlessRequest] using the supplied SqlTransaction
    ''' and places them into the supplied DataTable.
    ''' Returns all fields from the table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance into which the record will be stored.</param>
    ''' <param name="scConnection">A valid SqlClient Connection used to retrieve the data.</param>
    ''' <param name="stTransaction">A valid SqlClient SqlTransaction used to retrieve the data.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction)

        ' scConnection must be the open connection the transaction was started on. SqlCommand
        ' rejects a transaction from another connection, and a transaction cannot exist on a
        ' closed one. Reads here see that transaction's own uncommitted changes. Nothing here
        ' commits or rolls it back; that stays with the caller.
        Try
            ' Craft the SELECT SQL statement
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessRequestID], " & _
                "[RequestType], " & _
                "[RequestDate], " & _
                "[RequestOrderID], " & _
                "[RequestTotal], " & _
                "[ShipToName], " & _
                "[ShipToDeliverTo], " & _
                "[ShipToStreet], " & _
                "[ShipToCity], " & _
                "[ShipToState], " & _
                "[ShipToPostalCode], " & _
                "[ShipToCountry], " & _
                "[BillToName], " & _
                "[PaymentTerm], " & _
                "[CompanyCode], " & _
                "[SpotlessOrderID], " & _
                "[Created] " & _
                "FROM [SpotlessRequest]"
            ' Prepare the command
            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 15

                ' Connect the adapter to the command and fill the table
                Using daDataAdapter As New SqlDataAdapter(sqlCmd)
                    daDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                End Using
            End Using

        Catch tExp As Threading.ThreadAbortException

            'rethrow this exception
            Throw

        Catch Exp As Exception

            ' Wrap the exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " + Exp.Message, Exp)

        End Try

    End Sub


    ''' <summary>
    ''' Retrieves all records from [SpotlessRequest] using the supplied SqlTransaction
    ''' and places them into the supplied DataTable sorted according to the order by parameter.
    ''' Returns all fields from the table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance into which the record will be stored.</param>
    ''' <param name="scConnection">A valid SqlClient Connection used to retrieve the data.</param>
    ''' <param name="stTransaction">A valid SqlClient SqlTransaction used to retrieve the data.</param>
    ''' <param name="strOrderBy">Used as order by parameter.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                           ByVal strOrderBy As String, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction)

        ' Full-table read inside the caller's transaction, sorted by the checked clause, with the
        ' same connection rules as the transaction Fill above.
        Try
            ' Craft the SELECT SQL statement
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessRequestID], " & _
                "[RequestType], " & _
                "[RequestDate], " & _
                "[RequestOrderID], " & _
                "[RequestTotal], " & _
                "[ShipToName], " & _
                "[ShipToDeliverTo], " & _
                "[ShipToStreet], " & _
                "[ShipToCity], " & _
                "[ShipToState], " & _
                "[ShipToPostalCode], " & _
                "[ShipToCountry], " & _
                "[BillToName], " & _
                "[PaymentTerm], " & _
                "[CompanyCode], " & _
                "[SpotlessOrderID], " & _
                "[Created] " & _
                "FROM [SpotlessRequest]" + " ORDER BY " + CheckOrderBy(strOrderBy)


            ' Prepare the command
            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 15

                ' Connect the adapter to the command and fill the table
                Using daDataAdapter As New SqlDataAdapter(sqlCmd)
                    daDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                End Using
            End Using

        Catch tExp As Threading.ThreadAbortException

            'rethrow this exception
            Throw

        Catch Exp As Exception

            ' Wrap the exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " + Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' Retrieves record(s) from [SpotlessRequest] according to supplied SqlParameters using the supplied SqlTransaction
    ''' and places it into the supplied DataTable.
    ''' Returns all fields from the table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance into which the record will be stored.</param>
    ''' <param name="scConnection">A valid SqlClient Connection used to retrieve the data.</param>
    ''' <param name="stTransaction">A valid SqlClient SqlTransaction used to retrieve the data.</param>
    ''' <param name="aspParams">SqlParameters to add to the SELECT statement.
    ''' A list of table fields & SqlParameters joined by AND is ultimately
    ''' added to the SELECT statement's WHERE clause.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams As SqlParameter())

        ' Parameter filter inside the caller's transaction. The WHERE rules are those of the
        ' connection-only overload, and the parameter objects stay attached to this command's
        ' collection afterwards.
        Try
            ' Craft the SELECT SQL statement
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessRequestID], " & _
                "[RequestType], " & _
                "[RequestDate], " & _
                "[RequestOrderID], " & _
                "[RequestTotal], " & _
                "[ShipToName], " & _
                "[ShipToDeliverTo], " & _
                "[ShipToStreet], " & _
                "[ShipToCity], " & _
                "[ShipToState], " & _
                "[ShipToPostalCode], " & _
                "[ShipToCountry], " & _
                "[BillToName], " & _
                "[PaymentTerm], " & _
                "[CompanyCode], " & _
                "[SpotlessOrderID], " & _
                "[Created] " & _
                "FROM [SpotlessRequest]"
            Dim spParam As SqlParameter
            Dim alWhereParams As New List(Of String)

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                alWhereParams.Add("[" + spParam.ParameterName.Trim(New Char() {CChar("@")}) + "] = " + spParam.ParameterName)
            Next
            If alWhereParams.Count > 0 Then
                strSQL += " WHERE " + Join(alWhereParams.ToArray, " AND ")
            End If

            ' Prepare the command
            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 15

                ' Add the parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Connect the adapter to the command and fill the table
                Using daDataAdapter As New SqlDataAdapter(sqlCmd)
                    daDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                End Using

            End Using

        Catch tExp As Threading.ThreadAbortException

            'rethrow this exception
            Throw

        Catch Exp As Exception

            ' Wrap the exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " + Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' Retrieves record(s) from [SpotlessRequest] according to supplied SqlParameters using the supplied SqlTransaction
    ''' and places it into the supplied DataTable sorted according to the order by parameter.
    ''' Returns all fields from the table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance into which the record will be stored.</param>
    ''' <param name="scConnection">A valid SqlClient Connection used to retrieve the data.</param>
    ''' <param name="stTransaction">A valid SqlClient SqlTransaction used to retrieve the data.</param>
    ''' <param name="strOrderBy">Used as order by parameter.</param>
    ''' <param name="aspParams">SqlParameters to add to the SELECT statement.
    ''' A list of table fields & SqlParameters joined by AND is ultimately
    ''' added to the SELECT statement's WHERE clause.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                           ByVal strOrderBy As String, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams As SqlParameter())

        ' Transaction, parameter filter and sort combined. Names are validated first, then the
        ' order clause, then the statement runs under the transaction.
        Try
            ' Craft the SELECT SQL statement
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessRequestID], " & _
                "[RequestType], " & _
                "[RequestDate], " & _
                "[RequestOrderID], " & _
                "[RequestTotal], " & _
                "[ShipToName], " & _
                "[ShipToDeliverTo], " & _
                "[ShipToStreet], " & _
                "[ShipToCity], " & _
                "[ShipToState], " & _
                "[ShipToPostalCode], " & _
                "[ShipToCountry], " & _
                "[BillToName], " & _
                "[PaymentTerm], " & _
                "[CompanyCode], " & _
                "[SpotlessOrderID], " & _
                "[Created] " & _
                "FROM [SpotlessRequest]"
            Dim spParam As SqlParameter
            Dim alWhereParams As New List(Of String)

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                alWhereParams.Add("[" + spParam.ParameterName.Trim(New Char() {CChar("@")}) + "] = " + spParam.ParameterName)
            Next
            If alWhereParams.Count > 0 Then
                strSQL += " WHERE " + Join(alWhereParams.ToArray, " AND ")
            End If

            ' Appended after the WHERE, so a bad sort clause is reported only once every parameter
            ' name has passed.
            strSQL += " ORDER BY " + CheckOrderBy(strOrderBy)

            ' Prepare the command
            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                sqlCmd.CommandTimeout = 15

                ' Add the parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Connect the adapter to the command and fill the table
                Using daDataAdapter As New SqlDataAdapter(sqlCmd)
                    daDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                End Using

            End Using

        Catch tExp As Threading.ThreadAbortException

            'rethrow this exception
            Throw

        Catch Exp As Exception

            ' Wrap the exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " + Exp.Message, Exp)

        End Try

    End Sub

    ''' <summary>
    ''' Retrieves record(s) from [SpotlessRequest] according to supplied SqlParameters using the supplied SqlTransaction
    ''' and places it into the supplied DataTable.
    ''' Returns all fields from the table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet instance into which the record will be stored.</param>
    ''' <param name="scConnection">A valid SqlClient Connection used to retrieve the data.</param>
    ''' <param name="stTransaction">A valid SqlClient SqlTransaction used to retrieve the data.</param>
    ''' <param name="aspParams">SqlParameters to add to the SELECT statement.
    ''' A list of table fields & SqlParameters joined by AND is ultimately
    ''' added to the SELECT statement's WHERE clause. Uses "LIKE" if the parameter's
    ''' value is a string.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams As SqlParameter())

        ' LIKE variant inside the caller's transaction. Because string values use LIKE, a pattern
        ' such as "%" matches every non-null value in that column.
        Try
            ' Craft the SELECT SQL statement
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessRequestID], " & _
                "[RequestType], " & _
                "[RequestDate], " & _
                "[RequestOrderID], " & _
                "[RequestTotal], " & _
                "[ShipToName], " & _
                "[ShipToDeliverTo], " & _
                "[ShipToStreet], " & _
                "[ShipToCity], " & _
                "[ShipToState], " & _
                "[ShipToPostalCode], " & _
                "[ShipToCountry], " & _
                "[BillToName], " & _
                "[PaymentTerm], " & _
                "[CompanyCode], " & _
                "[SpotlessOrderID], " & _
                "[Created] " & _
                "FROM [SpotlessRequest]"
            Dim spParam As SqlParameter
            Dim alWhereParams As New List(Of String)

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' Same rule as the other LIKE overloads: only a String value gets LIKE, and the
                ' caller supplies the wildcards.
                If TypeOf spParam.Value Is String Then
                    alWhereParams.Add("[" + spParam.ParameterName.Trim(New Char() {CChar("@")}) + "] LIKE " + spParam.ParameterName)
                Else
                    alWhereParams.Add("[" + spParam.ParameterName.Trim(New Char() {CChar("@")}) + "] = " + spParam.ParameterName)
                End If
            Next
            If alWhereParams.Count > 0 Then
                strSQL += " WHERE " + Join(alWhereParams.ToArray, " AND ")
            End If

            ' Prepare the command
            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Same 15-second limit as every overload. A LIKE pattern with a leading % prevents
                ' an index seek on that column, so such queries approach this limit sooner.
                sqlCmd.CommandTimeout = 15

                ' Add the parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Connect the adapter to the command and fill the table
                Using daDataAdapter As New SqlDataAdapter(sqlCmd)
                    daDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                End Using

            End Using

        Catch tExp As Threading.ThreadAbortException

            'rethrow this exception
            Throw

        Catch Exp As Exception

            ' Wrap the exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " + Exp.Message, Exp)

        End Try

    End Sub

#End If

#End Region

End Class
