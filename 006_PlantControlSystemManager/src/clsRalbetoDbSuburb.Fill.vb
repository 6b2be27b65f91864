' Loads rows of the Suburb table into a caller's DataSet under the table name "Suburb". Every
' query selects the same four columns. The fill methods differ in three ways: whether they open
' their own connection or use the caller's connection (with or without its transaction); how rows
' are filtered (no filter, one SuburbID, or a set of SqlParameters whose names become column
' names); and whether an ORDER BY is added. Every sort string passes through BuildOrderBy, which
' lets only the four known columns and ASC/DESC into the SQL. Each fill method wraps any failure
' other than a thread abort in an ApplicationException.
Partial Friend NotInheritable Class clsRalbetoDbSuburb

#Region "Fill Functions"


    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Variables
            Dim strSQLCommand As String
            Dim liParams As New List(Of String)

            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' This exception is raised inside the Try, so the general handler below catches it
                ' and wraps it again. The caller therefore sees this text after the standard
                ' "Error retrieving data" prefix.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The operator is chosen from the runtime type of Value. Nothing or DBNull.Value
                ' is not a String, so such a parameter takes the equality branch.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, and the remainder is used as
                    ' the bracketed column name. The parameter name must therefore spell a Suburb
                    ' column, as in "@SuburbName" giving "[SuburbName] LIKE @SuburbName".
                    liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If liParams.Count > 0 Then
                ' The WHERE clause is added only when at least one condition exists, so an empty
                ' ParamArray never produces a dangling "WHERE".
                strSQLCommand &= " WHERE " & Join(liParams.ToArray, " AND ")
            End If
            ' ORDER BY must follow WHERE in the statement. BuildOrderBy throws ArgumentException
            ' for an unknown column or direction, and the catch below wraps that exception.
            strSQLCommand &= " ORDER BY " & BuildOrderBy(strOrderBy)

            ' Create Instances of Connection and Command Object
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open Connection
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection)
                    ' Set command timeout
                    scCommand.CommandTimeout = 15
                    ' The same parameter objects that named the columns are attached, so every
                    ' placeholder written into the SQL has a matching value. A SqlParameter can
                    ' belong to only one command's collection at a time.
                    scCommand.Parameters.AddRange(aspParams)
                    ' Create data adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Open table
                        sdaAdapter.Fill(dsDataSet, "Suburb")
                    End Using
                End Using
                ' Close connections
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' ThreadAbortException derives from Exception, so this clause must come before the
            ' general one. Placing it first lets an abort pass through unwrapped.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException. Every fill method uses this same
            ' message prefix, so the stack trace, not the text, shows which method failed.
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Reads the rows whose SuburbID equals the given value, normally zero or one row, on a
    ''' connection this method opens and disposes. DataAdapter.Fill adds the rows to the "Suburb"
    ''' table, creating that table if the DataSet lacks it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intSuburbID As Integer)
        Try
            ' Variables
            Dim strSQLCommand As String

            ' Create instances of connection & command object
            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]" & _
                            " WHERE [SuburbID] = @SuburbID"

            ' The Using block disposes the connection even when Fill throws, so no connection is
            ' left open on the error path.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open Connection
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection)
                    ' Set command timeout
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.Int from the Integer argument, so the
                    ' comparison with SuburbID needs no conversion of the text.
                    scCommand.Parameters.AddWithValue("@SuburbID", intSuburbID)
                    ' Create data adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Open table
                        sdaAdapter.Fill(dsDataSet, "Suburb")
                    End Using
                End Using
                ' Close connections
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup by SuburbID on its own connection, with the sort string still validated and
    ''' applied after the WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intSuburbID As Integer)
        Try
            ' Variables
            Dim strSQLCommand As String

            ' Create instances of connection & command object
            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]" & _
                            " WHERE [SuburbID] = @SuburbID" & _
                            " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Open Connection
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection)
                    ' Set command timeout
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@SuburbID", intSuburbID)
                    ' Create data adapter
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Open table
                        sdaAdapter.Fill(dsDataSet, "Suburb")
                    End Using
                End Using
                ' Close connections
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Reads the whole table on the caller's connection and never closes it. DataAdapter.Fill opens
    ''' a closed connection and closes it again afterwards, and it leaves an already open connection
    ''' open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)

        Try
            ' Variables
            Dim strSQLCommand As String

            ' Create instances of connection & command object
            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]"

            ' No transaction is set on this command. If the caller's connection has a pending
            ' local transaction, SqlClient refuses to run it, and the transaction overloads must
            ' be used instead.
            Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Open table
                    sdaAdapter.Fill(dsDataSet, "Suburb")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole table on the caller's connection, sorted by the validated expression.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
        Try
            ' Variables
            Dim strSQLCommand As String

            ' Create instances of connection & command object
            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]" & _
                            " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Open table
                    sdaAdapter.Fill(dsDataSet, "Suburb")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Filters on the caller's connection by the supplied parameters. Unlike FillLike, every
    ''' condition uses "=", even for string values, so strings must match exactly.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Variables
            Dim strSQLCommand As String
            Dim liParams As New List(Of String)

            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For example, @SuburbPostcode with any value gives "[SuburbPostcode] =
                ' @SuburbPostcode". The column name comes from the parameter name, not from its
                ' value or type.
                liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If liParams.Count > 0 Then
                strSQLCommand &= " WHERE " & Join(liParams.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                ' Parameter values go to the server as typed parameters, so the only caller text
                ' placed in the SQL is the column name taken from each parameter name.
                scCommand.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Open table
                    sdaAdapter.Fill(dsDataSet, "Suburb")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter plus sort on the caller's connection. The WHERE clause is built first and
    ''' ORDER BY is appended last.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Variables
            Dim strSQLCommand As String
            Dim liParams As New List(Of String)

            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If liParams.Count > 0 Then
                strSQLCommand &= " WHERE " & Join(liParams.ToArray, " AND ")
            End If
            ' An empty parameter list still gets ORDER BY, directly after FROM.
            strSQLCommand &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Open table
                    sdaAdapter.Fill(dsDataSet, "Suburb")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' LIKE-for-strings filter on the caller's connection, with no sort, so row order is left to
    ''' the server.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Variables
            Dim strSQLCommand As String
            Dim liParams As New List(Of String)

            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A numeric parameter such as @SuburbID keeps "=" here, so mixed filters combine
                ' exact IDs with patterned text.
                If TypeOf spParam.Value Is String Then
                    liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If liParams.Count > 0 Then
                strSQLCommand &= " WHERE " & Join(liParams.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Open table
                    sdaAdapter.Fill(dsDataSet, "Suburb")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE-for-strings filter and validated sort on the caller's connection. This is the
    ''' caller-connection counterpart of the first FillLikeSort.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Variables
            Dim strSQLCommand As String
            Dim liParams As New List(Of String)

            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If liParams.Count > 0 Then
                strSQLCommand &= " WHERE " & Join(liParams.ToArray, " AND ")
            End If
            ' The sort string is checked only after the parameter names pass their '@' check, so a
            ' bad name is reported before a bad sort.
            strSQLCommand &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Open table
                    sdaAdapter.Fill(dsDataSet, "Suburb")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Single-SuburbID lookup on the caller's connection, which keeps whatever open or closed state
    ''' it had before the call.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal intSuburbID As Integer)

        Try
            ' Variables
            Dim strSQLCommand As String

            ' Create instances of connection & command object
            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]" & _
                            " WHERE [SuburbID] = @SuburbID"

            Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                ' Only the ID value is sent as a parameter; the column name is fixed in the SQL
                ' text.
                scCommand.Parameters.AddWithValue("@SuburbID", intSuburbID)
                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Open table
                    sdaAdapter.Fill(dsDataSet, "Suburb")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Single-SuburbID lookup with a sort on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intSuburbID As Integer)
        Try
            ' Variables
            Dim strSQLCommand As String

            ' Create instances of connection & command object
            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]" & _
                            " WHERE [SuburbID] = @SuburbID" & _
                            " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@SuburbID", intSuburbID)
                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Open table
                    sdaAdapter.Fill(dsDataSet, "Suburb")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Reads the whole table inside the caller's transaction. The transaction must belong to
    ''' scConnection, and committing or rolling back is left to the caller.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        Try
            ' Variables
            Dim strSQLCommand As String

            ' Create instances of connection & command object
            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]"

            ' Passing the transaction into the constructor enlists the command in it. This lets
            ' the read see uncommitted changes made earlier in the same transaction.
            Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection, stTransaction)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Open table
                    sdaAdapter.Fill(dsDataSet, "Suburb")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sorted whole-table read inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            ' Variables
            Dim strSQLCommand As String

            ' Create instances of connection & command object
            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]" & _
                            " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection, stTransaction)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Open table
                    sdaAdapter.Fill(dsDataSet, "Suburb")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Equality filter inside the caller's transaction. Each '@'-prefixed parameter name becomes an
    ''' "=" condition on the matching column.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Variables
            Dim strSQLCommand As String
            Dim liParams As New List(Of String)

            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If liParams.Count > 0 Then
                strSQLCommand &= " WHERE " & Join(liParams.ToArray, " AND ")
            End If

            ' Parameters are attached after the command is bound to the transaction. Both must be
            ' in place before the adapter executes the command.
            Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection, stTransaction)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Open table
                    sdaAdapter.Fill(dsDataSet, "Suburb")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter plus sort inside the caller's transaction, combining the steps of the
    ''' transaction and sort overloads above.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Variables
            Dim strSQLCommand As String
            Dim liParams As New List(Of String)

            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If liParams.Count > 0 Then
                strSQLCommand &= " WHERE " & Join(liParams.ToArray, " AND ")
            End If
            ' A failure here throws before the command is built, so nothing runs inside the
            ' transaction.
            strSQLCommand &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection, stTransaction)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Open table
                    sdaAdapter.Fill(dsDataSet, "Suburb")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' LIKE-for-strings filter inside the caller's transaction, with no sort.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Variables
            Dim strSQLCommand As String
            Dim liParams As New List(Of String)

            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A string value such as "%ville" matches by pattern; any other value type falls
                ' back to equality.
                If TypeOf spParam.Value Is String Then
                    liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If liParams.Count > 0 Then
                strSQLCommand &= " WHERE " & Join(liParams.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection, stTransaction)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Open table
                    sdaAdapter.Fill(dsDataSet, "Suburb")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE-for-strings filter and sort inside the caller's transaction. This is the most general
    ''' of the fill methods.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Variables
            Dim strSQLCommand As String
            Dim liParams As New List(Of String)

            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If liParams.Count > 0 Then
                strSQLCommand &= " WHERE " & Join(liParams.ToArray, " AND ")
            End If
            ' Appended after the optional WHERE clause, so a call without parameters sorts the
            ' whole table.
            strSQLCommand &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection, stTransaction)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Open table
                    sdaAdapter.Fill(dsDataSet, "Suburb")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Single-SuburbID lookup inside the caller's transaction. The connection must already be open,
    ''' because the transaction belongs to it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intSuburbID As Integer)

        Try
            ' Variables
            Dim strSQLCommand As String

            ' Create instances of connection & command object
            strSQLCommand = "SELECT [SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]" & _
                            " FROM [Suburb]" & _
                            " WHERE [SuburbID] = @SuburbID"

            Using scCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection, stTransaction)
                ' Set command timeout
                scCommand.CommandTimeout = 15
                ' Sent as an Int parameter, matching the behaviour of the other SuburbID
                ' overloads.
                scCommand.Parameters.AddWithValue("@SuburbID", intSuburbID)
                ' Create data adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Open table
                    sdaAdapter.Fill(dsDataSet, "Suburb")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSuburb.Fill: Error retrieving data from table ""Suburb"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Turns a free-form sort string into a safe ORDER BY list: each comma-separated term must be a
    ''' known column, optionally followed by ASC or DESC. Any other input throws ArgumentException.
    ''' A Nothing argument fails at Split with NullReferenceException. Every caller wraps both
    ''' failures in its ApplicationException.
    ''' </summary>
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
        ' This list decides which columns are allowed. It must match the SELECT list so that
        ' sorting uses only returned columns.
        Dim astrColumns() As String = {"SuburbID", "SuburbName", "SuburbPostcode", "SuburbState"}
        Dim liTerms As New List(Of String)
        ' An empty string or a trailing comma produces an empty term, which fails the length check
        ' below, so ORDER BY is never left empty.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Brackets are removed so that "[SuburbName]" and "[Suburb].[SuburbName]" are
            ' accepted. Splitting on spaces, tabs and line breaks with RemoveEmptyEntries allows
            ' extra whitespace between a column and its direction.
            Dim astrParts() As String = strTerm.Replace("[", "").Replace("]", "").Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' One part is a bare column and two parts are a column plus a direction. "SuburbName
            ' DESC x" has three parts and is rejected.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then _
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            Dim strColumn As String = astrParts(0)
            ' A case-insensitive "Suburb." prefix (seven characters) is dropped, so
            ' "suburb.SuburbID" becomes "SuburbID" before matching.
            If strColumn.StartsWith("Suburb.", StringComparison.OrdinalIgnoreCase) Then strColumn = strColumn.Substring(7)
            Dim strMatch As String = Nothing
            For Each strName As String In astrColumns
                ' The match ignores case, but the spelling from the list is what gets used, so the
                ' output never carries the caller's text.
                If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then strMatch = strName
            Next
            If strMatch Is Nothing Then _
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            ' Only the matched column name from the list is bracketed into the SQL.
            Dim strTermSql As String = "[" & strMatch & "]"
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                   String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    ' The direction is normalised to upper case. Any word other than ASC or DESC,
                    ' such as "DOWN", is rejected.
                    strTermSql &= " " & astrParts(1).ToUpperInvariant()
                Else
                    Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
                End If
            End If
            liTerms.Add(strTermSql)
        Next
        ' For example, "suburbname desc, [Suburb].[SuburbID]" becomes "[SuburbName] DESC,
        ' [SuburbID]".
        Return Join(liTerms.ToArray, ", ")
    End Function


#End Region

End Class
