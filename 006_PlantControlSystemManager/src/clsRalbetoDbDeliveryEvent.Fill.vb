' Reads rows of the DeliveryEvent table into a caller-supplied DataSet, always into a table named
' "DeliveryEvent", through overloads that differ in how rows are filtered, whether they are sorted
' and where the connection comes from. Parameter-array overloads build one column condition from
' each SqlParameter's name and join the conditions with AND. The Like overloads compare string
' values with LIKE instead of =. Sort overloads check the caller's ORDER BY text against a regular
' expression before appending it. Overloads without a connection argument open and dispose their
' own connection from modGlobals.Connection.RalbetoConnectionString, while the others run on the
' caller's connection and leave it to the caller.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbDeliveryEvent

    ''' <summary>
    ''' Populate the data set with all rows in the "DeliveryEvent" table.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ParamArray aspParams() As SqlParameter)
        ' Any failure reaches the second Catch, including the validation exceptions thrown inside
        ' this block. It is rethrown as an ApplicationException whose message carries the original
        ' message and whose InnerException holds the original; only ThreadAbortException passes
        ' through unchanged.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            ' Holds one "[Column] = @Column" text per parameter; the list stays empty when no
            ' parameters are passed.
            Dim colConditions As New List(Of String)

            ' Build the SQL command
            strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], " &
                        "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], " &
                        "[DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " &
                        "FROM [DeliveryEvent]"

            ' Calling with no parameters gives an empty array and skips this loop. An element that
            ' is Nothing fails when its ParameterName is read, and the Catch below wraps that
            ' error.
            For Each spParam In aspParams
                ' The column name is taken from the parameter name, so the name must serve as both
                ' column and placeholder. This exception is itself caught and rewrapped below, so
                ' callers see it nested inside a second ApplicationException.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips every "@" from both ends, so "@OrderID" yields "[OrderID] =
                ' @OrderID", and the text after "@" must be an existing column name. A parameter
                ' whose Value is DBNull.Value still gets "=", which under the default ANSI_NULLS
                ' setting matches no row.
                colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If colConditions.Count > 0 Then
                ' With @OrderID and @DeviceID this appends " WHERE [OrderID] = @OrderID AND
                ' [DeviceID] = @DeviceID"; without parameters the whole table is read.
                strSQL = strSQL & " WHERE " & Join(colConditions.ToArray, " AND ")
            End If

            ' This overload owns its connection: it is opened here and disposed at End Using even
            ' if the query throws.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' A query running longer than 15 seconds fails with a SqlException, which the
                    ' Catch wraps.
                    scCommand.CommandTimeout = 15
                    ' The caller's SqlParameter objects themselves are attached, and their names
                    ' match the placeholders built above one for one. Values travel as parameters
                    ' and never enter the SQL text.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Rows are added to the DataSet table named "DeliveryEvent", which Fill
                        ' creates from the result columns if it does not exist. An existing table
                        ' keeps its rows, so repeated calls accumulate rows unless the table has a
                        ' primary key, in which case matching rows are refreshed.
                        sdaAdapter.Fill(dsDataSet, "DeliveryEvent")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrowing with Throw alone keeps the abort and its stack trace instead of wrapping
            ' it.
            Throw
        Catch ex As Exception
            ' The message prefix names Fill in every overload of this class part, and the original
            ' exception is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populate the data set with all rows in the "DeliveryEvent" table sorted by the given string.
    ''' </summary>
    ''' <param name="strOrderBy">Defines the sort clause. Must consist of column names with an optional
    ''' sort direction.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter)
        ' Runs the same filtered query as the parameter-array Fill, then appends a validated ORDER
        ' BY; as there, every failure below is rewrapped as an ApplicationException.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim colConditions As New List(Of String)

            ' Build the SQL command
            strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], " &
                        "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], " &
                        "[DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " &
                        "FROM [DeliveryEvent]"

            ' Same rule as in Fill: each parameter name must start with "@" and becomes an
            ' equality condition on the column of the same name.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If colConditions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(colConditions.ToArray, " AND ")
            End If

            ' The pattern accepts one or more comma-separated terms, each an optional "qualifier."
            ' prefix and a word-character name, either optionally in brackets, followed by an
            ' optional ASC or DESC in any case. For example, "DeliveryAcceptTimestamp DESC,
            ' [OrderID]" passes, while "OrderID; DELETE" or any text with parentheses or quotes
            ' fails. Nothing becomes an empty string first, and the empty string fails because at
            ' least one name is required, so a sort clause is mandatory here.
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                ' This ArgumentException is caught by the general Catch below, so callers receive
                ' it as the InnerException of an ApplicationException.
                Throw New ArgumentException("Invalid sort clause.", "strOrderBy")
            End If
            ' Only text that passed the check above is concatenated, and it comes after the WHERE
            ' clause as SQL requires.
            strSQL = strSQL & " ORDER BY " & strOrderBy

            ' From here on the steps match Fill: own connection, 15-second timeout, parameters
            ' attached, rows added to the "DeliveryEvent" table.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "DeliveryEvent")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' As in Fill, the message names Fill and keeps the original exception as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Filters like the parameter-array Fill, except that string values are matched with LIKE, so
    ''' the caller controls wildcards through the value itself.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim colConditions As New List(Of String)

            ' Build the SQL command
            strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], " &
                        "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], " &
                        "[DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " &
                        "FROM [DeliveryEvent]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only values whose runtime type is String take LIKE; numbers, dates and
                ' DBNull.Value keep "=". For example, @DeliveryAcceptPerson = "Sm%" yields
                ' "[DeliveryAcceptPerson] LIKE @DeliveryAcceptPerson" and matches names beginning
                ' with Sm, while @OrderID = 5 yields "[OrderID] = @OrderID".
                If TypeOf spParam.Value Is String Then
                    ' No % is added here, so a string without wildcards matches like an equality
                    ' test, apart from LIKE's own treatment of characters such as _ and [.
                    colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions of both kinds are combined with AND, so a row must satisfy every
            ' parameter.
            If colConditions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(colConditions.ToArray, " AND ")
            End If

            ' Connection handling, timeout and result table are as in Fill.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "DeliveryEvent")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Same wrapping as every other overload, with the Fill prefix in the message.
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Combines the LIKE filtering of FillLike with the validated ORDER BY of FillSort; the WHERE
    ''' clause is built first and the sort text is appended after it.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim colConditions As New List(Of String)

            ' Build the SQL command
            strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], " &
                        "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], " &
                        "[DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " &
                        "FROM [DeliveryEvent]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Strings take LIKE and all other values take "=", as in FillLike.
                If TypeOf spParam.Value Is String Then
                    colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If colConditions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(colConditions.ToArray, " AND ")
            End If

            ' Same sort-clause check as FillSort: a missing, empty or non-matching clause ends in
            ' an ApplicationException wrapping an ArgumentException before any connection is
            ' opened.
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("Invalid sort clause.", "strOrderBy")
            End If
            strSQL = strSQL & " ORDER BY " & strOrderBy

            ' Opens and disposes its own connection as in Fill.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "DeliveryEvent")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populate the data set with the row of the given id in the "DeliveryEvent" table.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                   ByVal intDeliveryEventID As Integer)
        ' Reads the rows whose [DeliveryEventID] equals the given number; if none match, no rows
        ' are added.
        Try
            Dim strSQL As String

            ' Build the SQL command
            strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], " &
                        "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], " &
                        "[DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " &
                        "FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID"

            ' Own connection, opened here and disposed at End Using.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer argument, so the value is
                    ' sent as int under the placeholder name fixed in the SQL text above.
                    scCommand.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "DeliveryEvent")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populate the data set with the row of the given id in the "DeliveryEvent" table sorted by the given string.
    ''' </summary>
    ''' <param name="strOrderBy">Defines the sort clause. Must consist of column names with an optional
    ''' sort direction.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                       ByVal strOrderBy As String, _
                                               ByVal intDeliveryEventID As Integer)
        ' Here the sort clause is validated before the SQL is built, so an invalid clause fails
        ' without touching the database.
        Try
            Dim strSQL As String

            ' Same pattern as in the other sort overloads; see FillSort above for what it accepts.
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("Invalid sort clause.", "strOrderBy")
            End If

            ' Build the SQL command
            strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], " &
                        "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], " &
                        "[DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " &
                        "FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The ID parameter is created here, so callers cannot add further conditions
                    ' through this overload.
                    scCommand.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "DeliveryEvent")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populate the data set with all rows in the "DeliveryEvent" table using the given connection.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection to use for the query.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlConnection)

        ' Reads the whole table over the caller's connection, with no filter and no sort.
        Try
            Dim strSQL As String

            ' Build the SQL command
            strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], " &
                        "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], " &
                        "[DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " &
                        "FROM [DeliveryEvent]"

            ' The connection is neither opened, closed nor disposed here. If it is closed,
            ' SqlDataAdapter.Fill opens it for the query and closes it again; if it is open, it
            ' stays open. The command is given no transaction, so a connection with a pending
            ' local SqlTransaction makes the query fail.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' Same 15-second limit as the connection-owning overloads.
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "DeliveryEvent")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populate the data set with all rows in the "DeliveryEvent" table sorted by the given string, using the given connection.
    ''' </summary>
    ''' <param name="strOrderBy">Defines the sort clause. Must consist of column names with an optional
    ''' sort direction.</param>
    ''' <param name="scConnection">The open SqlConnection to use for the query.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection)
        ' Validates the sort text first, then reads the whole table in that order over the
        ' caller's connection.
        Try
            Dim strSQL As String

            ' A failing clause is rejected before the command is created, so the caller's
            ' connection is not used.
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("Invalid sort clause.", "strOrderBy")
            End If

            ' Build the SQL command
            strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], " &
                        "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], " &
                        "[DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " &
                        "FROM [DeliveryEvent] ORDER BY " & strOrderBy

            ' The caller's connection state is left as it was found, as in the connection overload
            ' of Fill.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "DeliveryEvent")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populate the data set with all rows in the "DeliveryEvent" table using the given connection.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection to use for the query.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlConnection, _
                            ParamArray aspParams() As SqlParameter)

        ' Builds the same equality filter as the parameter-array Fill but runs it on the caller's
        ' connection. With only a DataSet and a connection, Visual Basic picks the two-argument
        ' Fill instead, which yields the same unfiltered query.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim colConditions As New List(Of String)

            ' Build the SQL command
            strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], " &
                        "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], " &
                        "[DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " &
                        "FROM [DeliveryEvent]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each "@Name" becomes "[Name] = @Name", as in the connection-owning Fill.
                colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If colConditions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(colConditions.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' The parameter objects passed in are attached to this command and supply the
                ' values for the placeholders built above.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "DeliveryEvent")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populate the data set with all rows in the "DeliveryEvent" table sorted by the given string, using the given connection.
    ''' </summary>
    ''' <param name="strOrderBy">Defines the sort clause. Must consist of column names with an optional
    ''' sort direction.</param>
    ''' <param name="scConnection">The open SqlConnection to use for the query.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                ByVal strOrderBy As String, _
                                ByVal scConnection As SqlConnection, _
                                ParamArray aspParams() As SqlParameter)
        ' Builds an equality filter from the parameters, then a validated ORDER BY, on the
        ' caller's connection. With no parameters, Visual Basic picks the three-argument FillSort,
        ' which yields the same SQL.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim colConditions As New List(Of String)

            ' Build the SQL command
            strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], " &
                        "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], " &
                        "[DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " &
                        "FROM [DeliveryEvent]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If colConditions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(colConditions.ToArray, " AND ")
            End If

            ' Here the check runs after the WHERE clause is built but still before the command
            ' touches the connection.
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("Invalid sort clause.", "strOrderBy")
            End If
            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "DeliveryEvent")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populate the data set with all rows LIKE the given strings in the "DeliveryEvent" table using the given connection.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection to use for the query.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                            ByVal scConnection As SqlConnection, _
                            ParamArray aspParams() As SqlParameter)

        ' Applies the LIKE filtering of FillLike on the caller's connection, which is left in the
        ' state it was found.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim colConditions As New List(Of String)

            ' Build the SQL command
            strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], " &
                        "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], " &
                        "[DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " &
                        "FROM [DeliveryEvent]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values take LIKE, and every other value type takes "=".
                If TypeOf spParam.Value Is String Then
                    colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If colConditions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(colConditions.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "DeliveryEvent")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populate the data set with all rows LIKE the given strings in the "DeliveryEvent" table sorted by the given string, using the given connection.
    ''' </summary>
    ''' <param name="strOrderBy">Defines the sort clause. Must consist of column names with an optional
    ''' sort direction.</param>
    ''' <param name="scConnection">The open SqlConnection to use for the query.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                    ByVal strOrderBy As String, _
                                    ByVal scConnection As SqlConnection, _
                                    ParamArray aspParams() As SqlParameter)
        ' Applies LIKE filtering followed by a validated ORDER BY, on the caller's connection.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim colConditions As New List(Of String)

            ' Build the SQL command
            strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], " &
                        "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], " &
                        "[DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " &
                        "FROM [DeliveryEvent]"

            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If colConditions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(colConditions.ToArray, " AND ")
            End If

            ' The sort clause is mandatory and checked with the same pattern; failure ends in a
            ' wrapped ArgumentException.
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("Invalid sort clause.", "strOrderBy")
            End If
            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "DeliveryEvent")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populate the data set with the row of the given id in the "DeliveryEvent" table using the given connection.
    ''' </summary>
    ''' <param name="scConnection">The open SqlConnection to use for the query.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal intDeliveryEventID As Integer)
        ' Reads the rows matching one DeliveryEventID over the caller's connection, leaving an
        ' open connection open.
        Try
            Dim strSQL As String

            ' Build the SQL command
            strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], " &
                        "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], " &
                        "[DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " &
                        "FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' Sent as an int parameter named @DeliveryEventID to match the fixed WHERE text.
                scCommand.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "DeliveryEvent")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populate the data set with the row of the given id in the "DeliveryEvent" table sorted by the given string, using the given connection.
    ''' </summary>
    ''' <param name="strOrderBy">Defines the sort clause. Must consist of column names with an optional
    ''' sort direction.</param>
    ''' <param name="scConnection">The open SqlConnection to use for the query.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                        ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlConnection, _
                                        ByVal intDeliveryEventID As Integer)
        ' Validates the sort clause, then reads the rows of one DeliveryEventID in that order over
        ' the caller's connection.
        Try
            Dim strSQL As String

            ' Same pattern as the other sort overloads; a Nothing or empty clause fails here.
            If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("Invalid sort clause.", "strOrderBy")
            End If

            ' Build the SQL command
            strSQL = "SELECT [DeliveryEventID], [DeliveryID], [OrderID], [DeliveryAcceptPerson], [DeliveryAcceptSignature], " &
                        "[PaymentType], [PaymentAmount], [DeliveryAcceptTimestamp], [DeliverEmployeeID], [DeliveredCartonCount], " &
                        "[DeliveredHookCount], [HooksUsed], [HooksReturned], [GpsLongitude], [GpsLatitude], [DeviceID] " &
                        "FROM [DeliveryEvent] WHERE [DeliveryEventID] = @DeliveryEventID ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@DeliveryEventID", intDeliveryEventID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "DeliveryEvent")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' As in every overload, the message names Fill and keeps the original exception as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbDeliveryEvent.Fill: Error retrieving data from table ""DeliveryEvent"": " & ex.Message, ex)

        End Try
    End Sub

End Class
