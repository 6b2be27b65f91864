' Reads rows of the PackSize table (PackSizeID, PackSizeDescription, PackSizeEnabled) from SQL
' Server. It reads either into a new clsRalbetoDsPackSize on the caller's connection and
' transaction (GetDataSet, GetRecord and their Like/Sort variants), or into a caller's DataSet
' over a connection it opens itself from Connection.RalbetoConnectionString (the Fill family).
' Filters arrive as SqlParameter objects whose names, without the '@', are also used as column
' names, and the conditions are joined with AND into a WHERE clause; the Like variants use LIKE
' instead of = for string values. The Sort variants pass the ORDER BY text through CheckOrderBy
' before any command is built, and CheckOrderBy rejects anything other than known columns with an
' optional ASC or DESC. Each public method rethrows a thread abort unchanged and wraps any other
' failure in an ApplicationException that names the table and keeps the original as the inner
' exception.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsRalbetoDbPackSize

#Region " Public Methods "

    ''' <summary>
    ''' Builds an exact-match query from the parameters and runs it on the caller's connection
    ''' inside the caller's transaction, so it sees that transaction's uncommitted changes. With no
    ''' parameters there is no WHERE clause and every row of PackSize is returned.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) _
    As clsRalbetoDsPackSize
        Try
            Dim strSQL As String
            ' Holds one condition per parameter, in the order the arguments were passed.
            Dim aliWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            ' Start of Select SQL statement.
            strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            ' Add WHERE clause, if passed.
            For Each spParam In aspParams
                ' The parameter name also supplies the column name, so a name without '@' is
                ' rejected before any SQL is built; this ApplicationException is itself caught
                ' below and wrapped again with the method's message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                ' Trim removes '@' from both ends of the name to get the column, e.g.
                ' "@PackSizeEnabled" gives "[PackSizeEnabled] = @PackSizeEnabled"; the name goes
                ' into the SQL text as given, while the value is sent as a parameter.
                aliWhereFields.Add("[" & spParam.ParameterName.Trim( _
                  New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' WHERE is added only when at least one condition exists; e.g. @PackSizeEnabled and
            ' @PackSizeDescription give " WHERE [PackSizeEnabled] = @PackSizeEnabled AND
            ' [PackSizeDescription] = @PackSizeDescription".
            If aliWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliWhereFields.ToArray, " AND ")
            End If

            ' The transaction must be passed when the connection has a pending one, because
            ' SqlClient refuses to run a command on such a connection without it; Nothing may be
            ' passed when there is none.
            Using ccCommand As SqlCommand = _
             New SqlCommand(strSQL, scConnection, stTransaction)
                ' Timeout in seconds; a SELECT that runs longer raises a SqlException, which the
                ' catch below wraps.
                ccCommand.CommandTimeout = 15

                ' Add WHERE clause parameters, if passed.
                ccCommand.Parameters.AddRange(aspParams)

                ' SqlDataAdapter.Fill opens the connection if it is closed and returns it to that
                ' state afterwards, so with no transaction the caller may pass an open or a closed
                ' connection.
                Using adDataAdapter As SqlDataAdapter = New SqlDataAdapter(ccCommand)
                    ' Assigning to the function name sets the return value; the rows go into a
                    ' table named "PackSize", and a query with no matches returns the data set
                    ' with that table empty rather than Nothing.
                    GetDataSet = New clsRalbetoDsPackSize
                    adDataAdapter.Fill(GetDataSet, "PackSize")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as is so that the general handler below does not wrap it
            ' in an ApplicationException.
            Throw
        Catch ex As Exception
            ' Wraps any other failure, including the parameter-name check above, keeping the
            ' original as InnerException and its text in the message.
            Throw New ApplicationException( _
              "clsRalbetoDbPackSize.GetDataSet: Error retrieving data " & _
              "from table ""PackSize"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same exact-match filtering as GetDataSet and appends an ORDER BY. CheckOrderBy
    ''' checks strOrderBy before the command is created, so an invalid sort fails without reaching
    ''' the database.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) _
    As clsRalbetoDsPackSize
        Try
            Dim strSQL As String
            Dim aliWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            ' Start of Select SQL statement.
            strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            ' Add WHERE clause, if passed.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                aliWhereFields.Add("[" & spParam.ParameterName.Trim( _
                  New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aliWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliWhereFields.ToArray, " AND ")
            End If

            ' ORDER BY must follow WHERE, so it is appended last; CheckOrderBy returns its
            ' argument unchanged or throws, e.g. "PackSizeDescription DESC" gives " ORDER BY
            ' PackSizeDescription DESC".
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using ccCommand As SqlCommand = _
             New SqlCommand(strSQL, scConnection, stTransaction)
                ccCommand.CommandTimeout = 15

                ' Add WHERE clause parameters, if passed.
                ccCommand.Parameters.AddRange(aspParams)

                Using adDataAdapter As SqlDataAdapter = New SqlDataAdapter(ccCommand)
                    GetDataSetSort = New clsRalbetoDsPackSize
                    adDataAdapter.Fill(GetDataSetSort, "PackSize")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsRalbetoDbPackSize.GetDataSet: Error retrieving data " & _
              "from table ""PackSize"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Pattern-matching variant: a parameter whose Value is a String is compared with LIKE, and any
    ''' other value type with =, so wildcards must be part of the value the caller supplies.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) _
    As clsRalbetoDsPackSize
        Try
            Dim strSQL As String
            Dim aliWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            ' Start of Select SQL statement.
            strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            ' Add WHERE clause, if passed.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                ' The choice follows the runtime type of Value: e.g. @PackSizeDescription =
                ' "Small%" gives "[PackSizeDescription] LIKE @PackSizeDescription", while
                ' @PackSizeEnabled = True gives "[PackSizeEnabled] = @PackSizeEnabled"; a DBNull
                ' or Nothing value is not a String and takes the = branch.
                If TypeOf spParam.Value Is String Then
                    aliWhereFields.Add("[" & spParam.ParameterName.Trim( _
                      New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliWhereFields.Add("[" & spParam.ParameterName.Trim( _
                      New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aliWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliWhereFields.ToArray, " AND ")
            End If

            Using ccCommand As SqlCommand = _
             New SqlCommand(strSQL, scConnection, stTransaction)
                ccCommand.CommandTimeout = 15

                ' Add WHERE clause parameters, if passed.
                ccCommand.Parameters.AddRange(aspParams)

                Using adDataAdapter As SqlDataAdapter = New SqlDataAdapter(ccCommand)
                    ' If Fill throws, the partly filled data set is dropped and only the wrapped
                    ' exception reaches the caller.
                    GetDataSetLike = New clsRalbetoDsPackSize
                    adDataAdapter.Fill(GetDataSetLike, "PackSize")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsRalbetoDbPackSize.GetDataSet: Error retrieving data " & _
              "from table ""PackSize"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE-or-= choice of GetDataSetLike with the checked ORDER BY of GetDataSetSort,
    ''' on the caller's connection and transaction.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) _
    As clsRalbetoDsPackSize
        Try
            Dim strSQL As String
            Dim aliWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            ' Start of Select SQL statement.
            strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            ' Add WHERE clause, if passed.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                ' Parameters are inspected one at a time, so one call can mix LIKE conditions for
                ' text values with = conditions for others.
                If TypeOf spParam.Value Is String Then
                    aliWhereFields.Add("[" & spParam.ParameterName.Trim( _
                      New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliWhereFields.Add("[" & spParam.ParameterName.Trim( _
                      New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aliWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliWhereFields.ToArray, " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using ccCommand As SqlCommand = _
             New SqlCommand(strSQL, scConnection, stTransaction)
                ccCommand.CommandTimeout = 15

                ' Add WHERE clause parameters, if passed.
                ccCommand.Parameters.AddRange(aspParams)

                Using adDataAdapter As SqlDataAdapter = New SqlDataAdapter(ccCommand)
                    GetDataSetLikeSort = New clsRalbetoDsPackSize
                    adDataAdapter.Fill(GetDataSetLikeSort, "PackSize")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsRalbetoDbPackSize.GetDataSet: Error retrieving data " & _
              "from table ""PackSize"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, ByVal intPackSizeID As System.Int32) _
     As clsRalbetoDsPackSize
        Try
            Dim strSQL As String

            strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]" & _
               " WHERE [PackSizeID] = @PackSizeID"

            Using ccCommand As SqlCommand = _
             New SqlCommand(strSQL, scConnection, stTransaction)
                ccCommand.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Int32 argument; the name here must
                ' match the one written in the WHERE text above.
                ccCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)

                Using adDataAdapter As SqlDataAdapter = New SqlDataAdapter(ccCommand)
                    GetDataSet = New clsRalbetoDsPackSize
                    adDataAdapter.Fill(GetDataSet, "PackSize")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsRalbetoDbPackSize.GetDataSet: Error retrieving data " & _
               "from table ""PackSize"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same key lookup as the Int32 GetDataSet overload on the caller's connection and
    ''' transaction; the result is still a whole data set, and the caller reads the row, if any,
    ''' from its PackSize table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, ByVal intPackSizeID As System.Int32) _
     As clsRalbetoDsPackSize
        Try
            Dim strSQL As String

            strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]" & _
               " WHERE [PackSizeID] = @PackSizeID"

            Using ccCommand As SqlCommand = _
             New SqlCommand(strSQL, scConnection, stTransaction)
                ccCommand.CommandTimeout = 15
                ccCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)

                Using adDataAdapter As SqlDataAdapter = New SqlDataAdapter(ccCommand)
                    GetRecord = New clsRalbetoDsPackSize
                    adDataAdapter.Fill(GetRecord, "PackSize")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsRalbetoDbPackSize.GetRecord: Error retrieving data " & _
               "from table ""PackSize"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match lookup by any set of columns; nothing limits the result to one row, so all
    ''' matches come back in the data set.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) _
    As clsRalbetoDsPackSize
        Try
            Dim strSQL As String
            Dim aliWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            ' Start of Select SQL statement.
            strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            ' Add WHERE clause, if passed.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                aliWhereFields.Add("[" & spParam.ParameterName.Trim( _
                  New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aliWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliWhereFields.ToArray, " AND ")
            End If

            Using ccCommand As SqlCommand = _
             New SqlCommand(strSQL, scConnection, stTransaction)
                ccCommand.CommandTimeout = 15

                ' Add WHERE clause parameters, if passed.
                ccCommand.Parameters.AddRange(aspParams)

                Using adDataAdapter As SqlDataAdapter = New SqlDataAdapter(ccCommand)
                    GetRecord = New clsRalbetoDsPackSize
                    adDataAdapter.Fill(GetRecord, "PackSize")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsRalbetoDbPackSize.GetRecord: Error retrieving data " & _
              "from table ""PackSize"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Record counterpart of GetDataSetLike, using the same LIKE-for-strings rule within the
    ''' caller's transaction.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) _
    As clsRalbetoDsPackSize
        Try
            Dim strSQL As String
            Dim aliWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            ' Start of Select SQL statement.
            strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            ' Add WHERE clause, if passed.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                ' LIKE treats '%', '_' and '[' in the value as pattern characters, so a string
                ' without them behaves like equality.
                If TypeOf spParam.Value Is String Then
                    aliWhereFields.Add("[" & spParam.ParameterName.Trim( _
                      New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliWhereFields.Add("[" & spParam.ParameterName.Trim( _
                      New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aliWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliWhereFields.ToArray, " AND ")
            End If

            Using ccCommand As SqlCommand = _
             New SqlCommand(strSQL, scConnection, stTransaction)
                ccCommand.CommandTimeout = 15

                ' Add WHERE clause parameters, if passed.
                ccCommand.Parameters.AddRange(aspParams)

                Using adDataAdapter As SqlDataAdapter = New SqlDataAdapter(ccCommand)
                    GetRecordLike = New clsRalbetoDsPackSize
                    ' No ORDER BY is sent here, so rows fill the PackSize table in whatever order
                    ' the server returns them.
                    adDataAdapter.Fill(GetRecordLike, "PackSize")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsRalbetoDbPackSize.GetRecord: Error retrieving data " & _
              "from table ""PackSize"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Opens its own connection from Connection.RalbetoConnectionString and uses no transaction, so it
    ''' takes no part in any transaction the caller holds open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSQL As String

            ' With no filter, every row of PackSize is read into the caller's data set; Fill
            ' creates a PackSize table there if the data set lacks one.
            strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            ' The Using blocks dispose the connection, command and adapter even when Fill throws,
            ' so the connection is closed on the error path as well.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' Opened explicitly; Fill would otherwise open and close it by itself.
                scConnection.Open()

                Using ccCommand As New SqlCommand(strSQL, scConnection)
                    ccCommand.CommandTimeout = 15

                    Using adDataAdapter As New SqlDataAdapter(ccCommand)
                        ' Rows are added to any already in the caller's PackSize table; if that
                        ' table has a primary key, rows with a matching key are updated in place
                        ' instead of being added twice.
                        adDataAdapter.Fill(dsDataSet, "PackSize")
                    End Using
                End Using

                ' On success the connection is closed here; on error, disposal at End Using closes
                ' it.
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsRalbetoDbPackSize.Fill: Error retrieving data " & _
              "from table ""PackSize"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads all rows in the checked order into the caller's data set; CheckOrderBy runs while the
    ''' SQL string is built, before the connection is opened.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim strSQL As String

            strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]" & _
               " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using ccCommand As New SqlCommand(strSQL, scConnection)
                    ccCommand.CommandTimeout = 15

                    Using adDataAdapter As New SqlDataAdapter(ccCommand)
                        adDataAdapter.Fill(dsDataSet, "PackSize")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsRalbetoDbPackSize.Fill: Error retrieving data " & _
              "from table ""PackSize"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Exact-match filter into the caller's data set over a connection of its own and no
    ''' transaction, so it cannot see uncommitted changes from a transaction the caller holds
    ''' elsewhere, and may wait on that transaction's locks until the 15-second timeout.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
      ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQL As String
            Dim aliWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            ' Start of Select SQL statement.
            strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            ' Add WHERE clause, if passed.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                aliWhereFields.Add("[" & spParam.ParameterName.Trim( _
                  New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aliWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliWhereFields.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' The connection is opened only after the WHERE text is complete, so a bad
                ' parameter name throws before any connection is made.
                scConnection.Open()

                Using ccCommand As New SqlCommand(strSQL, scConnection)
                    ccCommand.CommandTimeout = 15

                    ' Add WHERE clause parameters, if passed.
                    ccCommand.Parameters.AddRange(aspParams)

                    Using adDataAdapter As New SqlDataAdapter(ccCommand)
                        adDataAdapter.Fill(dsDataSet, "PackSize")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsRalbetoDbPackSize.Fill: Error retrieving data " & _
              "from table ""PackSize"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters and sorts into the caller's data set; the WHERE clause is built before the ORDER BY,
    ''' so the clauses come out in the order SQL requires.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQL As String
            Dim aliWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            ' Start of Select SQL statement.
            strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            ' Add WHERE clause, if passed.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                aliWhereFields.Add("[" & spParam.ParameterName.Trim( _
                  New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aliWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliWhereFields.ToArray, " AND ")
            End If

            ' An invalid sort string throws here, after the filter has been built but still before
            ' the database is contacted.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using ccCommand As New SqlCommand(strSQL, scConnection)
                    ccCommand.CommandTimeout = 15

                    ' Add WHERE clause parameters, if passed.
                    ccCommand.Parameters.AddRange(aspParams)

                    Using adDataAdapter As New SqlDataAdapter(ccCommand)
                        adDataAdapter.Fill(dsDataSet, "PackSize")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsRalbetoDbPackSize.Fill: Error retrieving data " & _
              "from table ""PackSize"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Caller's-data-set form of GetDataSetLike, run on a new connection with no transaction.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
      ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQL As String
            Dim aliWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            ' Start of Select SQL statement.
            strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            ' Add WHERE clause, if passed.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                ' For example, a value of "%Box%" matches any description containing Box, while an
                ' Int32 or Boolean value is compared with =.
                If TypeOf spParam.Value Is String Then
                    aliWhereFields.Add("[" & spParam.ParameterName.Trim( _
                      New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliWhereFields.Add("[" & spParam.ParameterName.Trim( _
                      New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aliWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliWhereFields.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using ccCommand As New SqlCommand(strSQL, scConnection)
                    ccCommand.CommandTimeout = 15

                    ' Add WHERE clause parameters, if passed.
                    ccCommand.Parameters.AddRange(aspParams)

                    Using adDataAdapter As New SqlDataAdapter(ccCommand)
                        adDataAdapter.Fill(dsDataSet, "PackSize")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsRalbetoDbPackSize.Fill: Error retrieving data " & _
              "from table ""PackSize"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the LIKE-or-= filter with a checked ORDER BY and fills the caller's data set over
    ''' its own connection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
      ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQL As String
            Dim aliWhereFields As New List(Of String)
            Dim spParam As SqlParameter

            ' Start of Select SQL statement.
            strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]"

            ' Add WHERE clause, if passed.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                      "Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    aliWhereFields.Add("[" & spParam.ParameterName.Trim( _
                      New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliWhereFields.Add("[" & spParam.ParameterName.Trim( _
                      New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aliWhereFields.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aliWhereFields.ToArray, " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using ccCommand As New SqlCommand(strSQL, scConnection)
                    ccCommand.CommandTimeout = 15

                    ' Add WHERE clause parameters, if passed.
                    ccCommand.Parameters.AddRange(aspParams)

                    Using adDataAdapter As New SqlDataAdapter(ccCommand)
                        adDataAdapter.Fill(dsDataSet, "PackSize")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsRalbetoDbPackSize.Fill: Error retrieving data " & _
              "from table ""PackSize"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Key lookup into the caller's data set; calling it for several keys in turn collects their
    ''' rows in the same PackSize table.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intPackSizeID As System.Int32)
        Try
            Dim strSQL As String

            strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]" & _
               " WHERE [PackSizeID] = @PackSizeID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using ccCommand As New SqlCommand(strSQL, scConnection)
                    ccCommand.CommandTimeout = 15
                    ' The key is sent as a typed parameter, so the SQL text is the same for every
                    ' key value.
                    ccCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)

                    Using adDataAdapter As New SqlDataAdapter(ccCommand)
                        adDataAdapter.Fill(dsDataSet, "PackSize")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsRalbetoDbPackSize.Fill: Error retrieving data " & _
               "from table ""PackSize"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Key lookup with an ORDER BY; CheckOrderBy still checks the sort text, so an invalid value
    ''' throws even when the key would match nothing.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intPackSizeID As System.Int32)
        Try
            Dim strSQL As String

            strSQL = "SELECT [PackSizeID], [PackSizeDescription], [PackSizeEnabled] FROM [PackSize]" & _
               " WHERE [PackSizeID] = @PackSizeID" & _
               " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using ccCommand As New SqlCommand(strSQL, scConnection)
                    ccCommand.CommandTimeout = 15
                    ccCommand.Parameters.AddWithValue("@PackSizeID", intPackSizeID)

                    Using adDataAdapter As New SqlDataAdapter(ccCommand)
                        adDataAdapter.Fill(dsDataSet, "PackSize")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsRalbetoDbPackSize.Fill: Error retrieving data " & _
               "from table ""PackSize"": " & ex.Message, ex)
        End Try
    End Sub

#End Region     ' Public Methods.

#Region " Private Methods "

    ' Accepts only a comma-separated list of the table's columns,
    ' each optionally followed by ASC or DESC.
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Only these names are accepted in a sort clause; a column added to the SELECT list must
        ' also be added here to be sortable.
        Dim astrColumns As String() = New String() {"PackSizeID", "PackSizeDescription", "PackSizeEnabled"}

        ' VB's Split on an empty string gives one empty part, which has no words and so fails the
        ' check below; a trailing comma such as "PackSizeID," fails the same way.
        For Each strPart As String In Split(strOrderBy, ",")
            ' Spaces and tabs separate words and empty entries are dropped, so extra padding is
            ' accepted; e.g. " [PackSizeID]  desc" gives the words "[PackSizeID]" and "desc".
            Dim astrWords As String() = strPart.Split(New Char() {" "c, ControlChars.Tab}, _
              StringSplitOptions.RemoveEmptyEntries)
            Dim blnValid As Boolean = False

            ' A part must be a lone column or a column followed by ASC or DESC in any letter case;
            ' three or more words, such as "PackSizeID DESC x", leave blnValid False.
            If astrWords.Length = 1 OrElse (astrWords.Length = 2 AndAlso _
              (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
               String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase))) Then
                For Each strColumn As String In astrColumns
                    ' Square brackets are stripped from both ends before the case-insensitive
                    ' comparison, so "[packsizeid]" matches PackSizeID; the loop continues after a
                    ' match, which does not change the result.
                    If String.Equals(astrWords(0).Trim(New Char() {"["c, "]"c}), strColumn, _
                      StringComparison.OrdinalIgnoreCase) Then
                        blnValid = True
                    End If
                Next
            End If

            ' One bad part rejects the whole string; the exception is thrown inside the calling
            ' method's Try, so it reaches that method's caller wrapped in its
            ' ApplicationException.
            If Not blnValid Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' Returns the original text rather than a rebuilt clause, so the SQL keeps the caller's
        ' spacing, brackets and casing; e.g. "PackSizeDescription DESC, [PackSizeID]" passes both
        ' parts and is returned as is.
        Return strOrderBy
    End Function

#End Region     ' Private Methods.

End Class
