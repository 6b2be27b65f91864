' Reads rows of the ProductionEvents table into DataSets through SqlDataAdapter. The overloads
' differ in how rows are chosen (all rows, an equality filter, a LIKE filter, or one
' fldProductionEventID), in whether an ORDER BY is appended, and in whether they open their own
' connection from Connection.PcsConnectionString or use one the caller passes in. Every overload
' selects the same five columns into a table named "ProductionEvents", so repeated calls on one
' DataSet add to the same table. Filter overloads turn each SqlParameter into a WHERE term whose
' column is the parameter name without its '@', and every sort overload checks its sort text with
' AssertSafeOrderBy before the SQL is built. Any failure other than a thread abort reaches the
' caller as an ApplicationException that wraps the original exception.
#Region "Imports"
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
#End Region

Partial Friend NotInheritable Class clsDbProductionEvents

#Region "Fill DataSets"
#Region "Fill DataSet by SQL string"

    ''' <summary>
    ''' Builds the same LIKE filter as FillLike but returns a new clsDsProductionEvents instead of
    ''' filling the caller's DataSet. It runs on the caller's connection inside stTransaction, so
    ''' the read sees that transaction's own uncommitted changes. The connection must already be
    ''' open, because a transaction only exists on an open connection, and stTransaction must belong
    ''' to it or SqlClient refuses to run the command. This method never opens or closes the
    ''' connection, so its lifetime stays with the caller.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsProductionEvents
        ' This is assigned only inside the adapter's Using block. Any failure before that point
        ' goes to a Catch that rethrows, so an unassigned value is never returned.
        Dim dsDataSet As clsDsProductionEvents

        Try
            'Build SQL command
            Dim colWhere As New List(Of String)
            ' Every overload in this file repeats this column list, so a change to the selected
            ' columns must be made in each one to keep the filled table's columns the same.
            Dim strSQL As String = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"

            ' Each parameter becomes one WHERE term and is later attached to the command
            ' unchanged. Its ParameterName must therefore be "@" followed by a real column name of
            ' ProductionEvents. An empty array adds no WHERE, and every row is returned.
            For Each spParam As SqlParameter In aspParams
                ' This check runs before any SQL is sent. The throw is caught below and wrapped,
                ' so the caller sees this text inside the outer error message.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' A String value, for example @fldOperatorCode = "AB%", gives
                    ' "[fldOperatorCode] LIKE @fldOperatorCode", so the caller must supply any %
                    ' or _ wildcards. Values of any other type, such as Long, Date or
                    ' DBNull.Value, take the "=" branch.
                    If TypeOf spParam.Value Is String Then
                        ' CType turns the one-character string "@" into a Char array, and Trim
                        ' strips '@' from both ends of the name, leaving the bare column name to
                        ' put inside the brackets.
                        colWhere.Add("[" & spParam.ParameterName.Trim(CType("@", Char())) & "] LIKE " & spParam.ParameterName)
                    Else
                        colWhere.Add("[" & spParam.ParameterName.Trim(CType("@", Char())) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            ' Terms are joined with AND only, so a row must satisfy every parameter. For example,
            ' two parameters give "WHERE [fldOperatorCode] LIKE @fldOperatorCode AND
            ' [fldProductionEventAcknowledged] = @fldProductionEventAcknowledged".
            If colWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If

            'Create data command
            Using cmdDataCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The SELECT is given 30 seconds before SqlClient raises a timeout exception,
                ' which the general Catch then wraps.
                cmdDataCommand.CommandTimeout = 30
                ' The parameter objects whose names produced the WHERE text are the ones attached
                ' here, so each placeholder in the SQL has a matching value.
                cmdDataCommand.Parameters.AddRange(aspParams)

                'Create data adapter
                Using adpDataAdapter As New SqlDataAdapter(cmdDataCommand)

                    'Create and fill dataset
                    dsDataSet = New clsDsProductionEvents
                    ' Fill adds the rows to the DataSet's "ProductionEvents" table and creates
                    ' that table if it is absent. Because this DataSet is newly created, it holds
                    ' only the rows of this query.
                    adpDataAdapter.Fill(dsDataSet, "ProductionEvents")
                End Using
            End Using

            'Return dataset
            Return dsDataSet

        Catch exError As System.Threading.ThreadAbortException
            ' ThreadAbortException is caught ahead of the general handler so that it propagates as
            ' itself instead of being wrapped in an ApplicationException.
            Throw

        Catch exError As Exception
            ' The original exception is kept as InnerException, so callers still have its type and
            ' stack trace under the added prefix.
            Throw New ApplicationException("clsDbProductionEvents.GetRecord: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Loads every row of the table with no filter and no order. It opens and disposes its own
    ''' connection, so it cannot join a caller's transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        ' The connection is opened inside the Try, so a bad connection string or an unreachable
        ' server also comes back as the wrapped ApplicationException. The Using block closes the
        ' connection even when Fill throws.
        Try
            'Build SQL command
            Dim strSQL As String = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"

            'Create connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                'Open connection
                scConnection.Open()

                'Create data command
                Using cmdDataCommand As New SqlCommand(strSQL, scConnection)
                    ' The same 30-second limit applies to the whole table read, so a very large
                    ' table can hit this timeout where the filtered overloads would not.
                    cmdDataCommand.CommandTimeout = 30

                    'Create data adapter
                    Using adpDataAdapter As New SqlDataAdapter(cmdDataCommand)

                        'Fill dataset
                        adpDataAdapter.Fill(dsDataSet, "ProductionEvents")
                    End Using
                End Using

                'Close connection
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            ' Rows already in the caller's DataSet stay there. If its "ProductionEvents" table has
            ' a primary key, Fill updates rows with matching keys instead of adding duplicates.
            Throw New ApplicationException("clsDbProductionEvents.Fill: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' This is the unfiltered Fill with a sort. strOrderBy is pasted into the SQL text rather than
    ''' passed as a parameter, which is why it must pass AssertSafeOrderBy first; for example,
    ''' "fldProductionEventDate DESC" lists the newest events first.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String)

        ' AssertSafeOrderBy runs inside the Try and before any connection is opened. A rejected
        ' sort string therefore never reaches the server and arrives as an ApplicationException
        ' wrapped in another.
        Try
            'Build SQL command
            AssertSafeOrderBy(strOrderBy)
            ' There is no WHERE here, so the sort text follows the FROM clause directly.
            Dim strSQL As String = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents] ORDER BY " & strOrderBy

            'Create connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                'Open connection
                scConnection.Open()

                'Create data command
                Using cmdDataCommand As New SqlCommand(strSQL, scConnection)
                    cmdDataCommand.CommandTimeout = 30

                    'Create data adapter
                    Using adpDataAdapter As New SqlDataAdapter(cmdDataCommand)

                        'Fill dataset
                        adpDataAdapter.Fill(dsDataSet, "ProductionEvents")
                    End Using
                End Using

                'Close connection
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            ' A thread abort skips the wrapping below, as it does in every other overload.
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductionEvents.Fill: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                exError.Message, exError)
        End Try
    End Sub
#End Region

#Region "Fill DataSet by filter"

    ''' <summary>
    ''' Equality-only filter. Unlike FillLike, String values also get "=", so a value of "AB%"
    ''' matches only the literal text AB%, not every value that starts with AB.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            'Build SQL command
            Dim colWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"
            ' Passing Nothing explicitly instead of an array makes this loop throw a
            ' NullReferenceException, which arrives wrapped like any other failure.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The term is "=" whatever the value's type. For example,
                    ' @fldProductionEventID = 5 gives "[fldProductionEventID] =
                    ' @fldProductionEventID".
                    colWhere.Add("[" & spParam.ParameterName.Trim(CType("@", Char())) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the WHERE is left out, and this overload returns the same rows as
            ' the parameterless Fill.
            If colWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If

            'Create connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                'Open connection
                scConnection.Open()

                'Create data command
                Using cmdDataCommand As New SqlCommand(strSQL, scConnection)
                    cmdDataCommand.CommandTimeout = 30
                    ' The parameters are attached only after the whole SQL text is built, so a
                    ' name rejected above never reaches a command.
                    cmdDataCommand.Parameters.AddRange(aspParams)

                    'Create data adapter
                    Using adpDataAdapter As New SqlDataAdapter(cmdDataCommand)

                        'Fill dataset
                        adpDataAdapter.Fill(dsDataSet, "ProductionEvents")
                    End Using
                End Using

                'Close connection
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductionEvents.Fill: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter plus sort. The sort text is validated before the WHERE terms are built, so a
    ''' bad sort string fails even when the parameters are fine.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            'Build SQL command
            AssertSafeOrderBy(strOrderBy)
            Dim colWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' This builds the same "[column] = @column" term as the unsorted equality
                    ' Fill, with no LIKE for strings.
                    colWhere.Add("[" & spParam.ParameterName.Trim(CType("@", Char())) & "] = " & spParam.ParameterName)
                End If
            Next
            If colWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If
            ' ORDER BY is appended after the optional WHERE, as SQL requires. With no parameters,
            ' the query is simply the whole table sorted.
            strSQL &= " ORDER BY " & strOrderBy

            'Create connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                'Open connection
                scConnection.Open()

                'Create data command
                Using cmdDataCommand As New SqlCommand(strSQL, scConnection)
                    cmdDataCommand.CommandTimeout = 30
                    cmdDataCommand.Parameters.AddRange(aspParams)

                    'Create data adapter
                    Using adpDataAdapter As New SqlDataAdapter(cmdDataCommand)

                        'Fill dataset
                        adpDataAdapter.Fill(dsDataSet, "ProductionEvents")
                    End Using
                End Using

                'Close connection
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductionEvents.Fill: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the LIKE-for-strings rule of GetRecordLike, but on its own connection and outside
    ''' any transaction, filling the caller's DataSet instead of returning a new one.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            'Build SQL command
            Dim colWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The choice depends on the runtime type of Value, not on the parameter's
                    ' SqlDbType. A parameter declared as NVarChar but holding a non-String value
                    ' therefore gets "=".
                    If TypeOf spParam.Value Is String Then
                        colWhere.Add("[" & spParam.ParameterName.Trim(CType("@", Char())) & "] LIKE " & spParam.ParameterName)
                    Else
                        colWhere.Add("[" & spParam.ParameterName.Trim(CType("@", Char())) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            ' Mixed terms are allowed. For example, a String operator code and a Boolean
            ' acknowledged flag give one LIKE term and one "=" term joined by AND.
            If colWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If

            'Create connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                'Open connection
                scConnection.Open()

                'Create data command
                Using cmdDataCommand As New SqlCommand(strSQL, scConnection)
                    cmdDataCommand.CommandTimeout = 30
                    cmdDataCommand.Parameters.AddRange(aspParams)

                    'Create data adapter
                    Using adpDataAdapter As New SqlDataAdapter(cmdDataCommand)

                        'Fill dataset
                        adpDataAdapter.Fill(dsDataSet, "ProductionEvents")
                    End Using
                End Using

                'Close connection
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductionEvents.Fill: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE filter plus sort, combining FillLike's WHERE rules with the sort text that
    ''' AssertSafeOrderBy has checked.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            'Build SQL command
            AssertSafeOrderBy(strOrderBy)
            Dim colWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' A string without wildcards still goes through LIKE, so any literal % or _ in
                    ' it is treated as a wildcard rather than as text.
                    If TypeOf spParam.Value Is String Then
                        colWhere.Add("[" & spParam.ParameterName.Trim(CType("@", Char())) & "] LIKE " & spParam.ParameterName)
                    Else
                        colWhere.Add("[" & spParam.ParameterName.Trim(CType("@", Char())) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If colWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If
            ' The sort is appended last, after the WHERE clause.
            strSQL &= " ORDER BY " & strOrderBy

            'Create connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                'Open connection
                scConnection.Open()

                'Create data command
                Using cmdDataCommand As New SqlCommand(strSQL, scConnection)
                    cmdDataCommand.CommandTimeout = 30
                    cmdDataCommand.Parameters.AddRange(aspParams)

                    'Create data adapter
                    Using adpDataAdapter As New SqlDataAdapter(cmdDataCommand)

                        'Fill dataset
                        adpDataAdapter.Fill(dsDataSet, "ProductionEvents")
                    End Using
                End Using

                'Close connection
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductionEvents.Fill: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                exError.Message, exError)
        End Try
    End Sub
#End Region

#Region "Fill DataSet by PK"

    ''' <summary>
    ''' Fills by a single fldProductionEventID value, with the SQL text fixed except for the
    ''' parameter. If no row matches, no rows are added to the DataSet.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal lngfldProductionEventID As Long)

        Try
            'Build SQL command
            Dim strSQL As String = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents] " & _
                "WHERE [fldProductionEventID] = @fldProductionEventID"

            'Create connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                'Open connection
                scConnection.Open()

                'Create data command
                Using cmdDataCommand As New SqlCommand(strSQL, scConnection)
                    ' The id is sent as a parameter whose type is inferred from the Long, which is
                    ' bigint, instead of being written into the SQL text.
                    cmdDataCommand.CommandTimeout = 30

                    'Create parameter objects
                    cmdDataCommand.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)

                    'Create data adapter
                    Using adpDataAdapter As New SqlDataAdapter(cmdDataCommand)

                        'Fill dataset
                        adpDataAdapter.Fill(dsDataSet, "ProductionEvents")
                    End Using
                End Using

                'Close connection
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductionEvents.Fill: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Key lookup with a sort. The sort text is still checked and appended, even though it applies
    ''' only to the rows that match the one id.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal lngfldProductionEventID As Long)

        Try
            'Build SQL command
            AssertSafeOrderBy(strOrderBy)
            ' ORDER BY follows the fixed WHERE, with a space kept before it in the literal so the
            ' clauses do not run together.
            Dim strSQL As String = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents] " & _
                "WHERE [fldProductionEventID] = @fldProductionEventID " & _
                "ORDER BY " & strOrderBy

            'Create connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                'Open connection
                scConnection.Open()

                'Create data command
                Using cmdDataCommand As New SqlCommand(strSQL, scConnection)
                    cmdDataCommand.CommandTimeout = 30

                    'Create parameter objects
                    cmdDataCommand.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)

                    'Create data adapter
                    Using adpDataAdapter As New SqlDataAdapter(cmdDataCommand)

                        'Fill dataset
                        adpDataAdapter.Fill(dsDataSet, "ProductionEvents")
                    End Using
                End Using

                'Close connection
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductionEvents.Fill: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                exError.Message, exError)
        End Try
    End Sub
#End Region
#End Region

#Region "Fill DataSets (with connection)"
#Region "Fill DataSet by SQL string"

    ''' <summary>
    ''' Loads all rows over the caller's connection. SqlDataAdapter.Fill opens a closed connection
    ''' and closes it again afterwards, but leaves an already open one open. No transaction is set
    ''' on the command, so it cannot run on a connection that has a pending local transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection)

        Try
            'Build SQL command
            Dim strSQL As String = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"

            'Create data command
            Using cmdDataCommand As New SqlCommand(strSQL, scConnection)
                ' The caller keeps ownership of scConnection. The Using blocks dispose only the
                ' command and the adapter.
                cmdDataCommand.CommandTimeout = 30

                'Create data adapter
                Using adpDataAdapter As New SqlDataAdapter(cmdDataCommand)

                    'Fill dataset
                    adpDataAdapter.Fill(dsDataSet, "ProductionEvents")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductionEvents.Fill: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' The unfiltered sort overload for a caller-supplied connection. The sort is checked before
    ''' any command is created.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection)

        Try
            'Build SQL command
            AssertSafeOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents] ORDER BY " & strOrderBy

            'Create data command
            Using cmdDataCommand As New SqlCommand(strSQL, scConnection)
                cmdDataCommand.CommandTimeout = 30

                'Create data adapter
                Using adpDataAdapter As New SqlDataAdapter(cmdDataCommand)

                    'Fill dataset
                    adpDataAdapter.Fill(dsDataSet, "ProductionEvents")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductionEvents.Fill: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                exError.Message, exError)
        End Try
    End Sub
#End Region

#Region "Fill DataSet by filter"

    ''' <summary>
    ''' Equality filter over the caller's connection, with the same name-to-column rule and the same
    ''' AND joining as the self-connecting equality Fill.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            'Build SQL command
            Dim colWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Each String value also gets "=" here; use FillLike for pattern matching.
                    colWhere.Add("[" & spParam.ParameterName.Trim(CType("@", Char())) & "] = " & spParam.ParameterName)
                End If
            Next
            If colWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If

            'Create data command
            Using cmdDataCommand As New SqlCommand(strSQL, scConnection)
                cmdDataCommand.CommandTimeout = 30
                ' These parameter objects are added to this command's collection, and the command
                ' is then disposed with the Using block.
                cmdDataCommand.Parameters.AddRange(aspParams)

                'Create data adapter
                Using adpDataAdapter As New SqlDataAdapter(cmdDataCommand)

                    'Fill dataset
                    adpDataAdapter.Fill(dsDataSet, "ProductionEvents")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductionEvents.Fill: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter plus sort over the caller's connection. The order of steps is: check the
    ''' sort, build the WHERE, then append ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            'Build SQL command
            AssertSafeOrderBy(strOrderBy)
            Dim colWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    colWhere.Add("[" & spParam.ParameterName.Trim(CType("@", Char())) & "] = " & spParam.ParameterName)
                End If
            Next
            If colWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If
            ' The sort comes after the optional WHERE, whether or not any parameters were given.
            strSQL &= " ORDER BY " & strOrderBy

            'Create data command
            Using cmdDataCommand As New SqlCommand(strSQL, scConnection)
                cmdDataCommand.CommandTimeout = 30
                cmdDataCommand.Parameters.AddRange(aspParams)

                'Create data adapter
                Using adpDataAdapter As New SqlDataAdapter(cmdDataCommand)

                    'Fill dataset
                    adpDataAdapter.Fill(dsDataSet, "ProductionEvents")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductionEvents.Fill: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE filter over the caller's connection without a transaction, which is the one difference
    ''' from GetRecordLike apart from filling a given DataSet.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            'Build SQL command
            Dim colWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' As in the other LIKE builders, only a String Value switches the term to
                    ' LIKE.
                    If TypeOf spParam.Value Is String Then
                        colWhere.Add("[" & spParam.ParameterName.Trim(CType("@", Char())) & "] LIKE " & spParam.ParameterName)
                    Else
                        colWhere.Add("[" & spParam.ParameterName.Trim(CType("@", Char())) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If colWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If

            'Create data command
            Using cmdDataCommand As New SqlCommand(strSQL, scConnection)
                cmdDataCommand.CommandTimeout = 30
                cmdDataCommand.Parameters.AddRange(aspParams)

                'Create data adapter
                Using adpDataAdapter As New SqlDataAdapter(cmdDataCommand)

                    'Fill dataset
                    adpDataAdapter.Fill(dsDataSet, "ProductionEvents")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductionEvents.Fill: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE filter plus sort over the caller's connection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            'Build SQL command
            AssertSafeOrderBy(strOrderBy)
            Dim colWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        colWhere.Add("[" & spParam.ParameterName.Trim(CType("@", Char())) & "] LIKE " & spParam.ParameterName)
                    Else
                        colWhere.Add("[" & spParam.ParameterName.Trim(CType("@", Char())) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If colWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If
            ' The sort text has already passed AssertSafeOrderBy at the top of the Try, so only
            ' checked text reaches this concatenation.
            strSQL &= " ORDER BY " & strOrderBy

            'Create data command
            Using cmdDataCommand As New SqlCommand(strSQL, scConnection)
                cmdDataCommand.CommandTimeout = 30
                cmdDataCommand.Parameters.AddRange(aspParams)

                'Create data adapter
                Using adpDataAdapter As New SqlDataAdapter(cmdDataCommand)

                    'Fill dataset
                    adpDataAdapter.Fill(dsDataSet, "ProductionEvents")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductionEvents.Fill: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                exError.Message, exError)
        End Try
    End Sub
#End Region

#Region "Fill DataSet by PK"

    ''' <summary>
    ''' Key lookup over the caller's connection. The connection can be passed closed, since the
    ''' adapter opens and closes it around the read.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldProductionEventID As Long)

        Try
            'Build SQL command
            Dim strSQL As String = "SELECT [fldProductionEventID], [fldProductionEventDate], [fldOperatorCode], [fldProductionEventNote], [fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents] " & _
                "WHERE [fldProductionEventID] = @fldProductionEventID"

            'Create data command
            Using cmdDataCommand As New SqlCommand(strSQL, scConnection)
                cmdDataCommand.CommandTimeout = 30

                'Create parameter objects
                cmdDataCommand.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)

                'Create data adapter
                Using adpDataAdapter As New SqlDataAdapter(cmdDataCommand)

                    'Fill dataset
                    adpDataAdapter.Fill(dsDataSet, "ProductionEvents")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsDbProductionEvents.Fill: " & _
                "Error retrieving data from table ""ProductionEvents"": " & _
                exError.Message, exError)
        End Try
    End Sub
#End Region
#End Region

    'Allow only column names with optional ASC/DESC in a sort clause
    Private Shared Sub AssertSafeOrderBy(ByVal strOrderBy As String)
        ' Each comma-separated item must be a run of letters, digits, underscores, dots and square
        ' brackets, optionally followed by whitespace and ASC or DESC in any case. For example,
        ' "fldProductionEventDate DESC, [fldOperatorCode]" passes, while "LEN(fldOperatorCode)"
        ' fails on the parentheses. An empty or all-space string fails because each item needs at
        ' least one character. Names are not checked against the table, so an unknown column
        ' passes here and fails at the server.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, _
                "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", _
                RegexOptions.IgnoreCase) Then
            ' In VB, concatenating Nothing adds no text, so a Nothing sort produces a message that
            ' ends right after the colon.
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
    End Sub

End Class
