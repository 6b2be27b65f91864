#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

#Region " Imports "

Imports System.Data.SqlClient

#End Region

Partial Friend NotInheritable Class clsDbLogType

#Region " Fill Methods "


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Fills a <see cref="DataSet" /> with data retrieved from the 'LogType' table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''    The <see cref="DataSet" /> to fill.
    ''' </param>
    ''' <param name="strOrderBy">
    '''    A SQL ORDER BY clause representing the order in which the results should be returned.
    ''' </param>
    ''' <param name="scConnection">
    '''    A <see cref="SqlConnection" /> to the database.
    ''' </param>
    ''' <param name="aspParams">
    '''    An array of <see cref="SqlParameter" /> representing the parameters to be used in the
    '''    WHERE clause of the SQL statement to select records.
    ''' </param>
    ''' <remarks>
    '''    This method assumes that the <see cref="DataSet" /> does not contain a table
    '''    named 'LogType'.  If it does contain a table with this name, an error will
    '''    occur.  The created <see cref="DataTable" /> will be named 'LogType' within
    '''    the <see cref="DataSet" />.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ParamArray ByVal aspParams() As SqlParameter)

        ' Builds a SELECT of the three LogType columns with one equality test per parameter,
        ' then appends strOrderBy.
        Dim strSQL As String
        Dim asp As SqlParameter
        ' Holds one condition per parameter, joined with AND in the order the parameters were
        ' passed.
        Dim aryWhere As New List(Of String)

        ' Every failure, including the '@' check below, reaches the caller as an
        ' ApplicationException prefixed 'clsDbLogType.Fill', with the original kept as
        ' InnerException. Only ThreadAbortException is rethrown unwrapped.
        Try

            ' -- Create the SELECT statement.
            strSQL = "SELECT [fldLogTypeID], " & _
                "[fldLogTypeDescription], " & _
                "[fldLogTypeActive] " & _
                "FROM [LogType]"

            ' -- Add columns, if necessary.
            For Each asp In aspParams

                ' -- Verify that the parameter format is correct.
                If Not (asp.ParameterName.StartsWith("@")) Then
                    ' The column name is taken from the parameter name minus its '@'. A name
                    ' without the prefix would not match its own placeholder in the SQL, so it
                    ' is rejected before anything is sent.
                    Throw New ApplicationException( _
                                  "Parameter name missing leading '@'. Parameter: " & _
                                  asp.ParameterName)
                End If

                ' -- Add columns.
                aryWhere.Add("[" & (asp.ParameterName.Trim(New Char() {"@"c})) & "]" & _
                        " = " & asp.ParameterName)

            Next

            ' -- Add the WHERE clause.
            If (aryWhere.Count > 0) Then
                ' For example, '@fldLogTypeActive' and '@fldLogTypeID' give ' WHERE
                ' [fldLogTypeActive] = @fldLogTypeActive AND [fldLogTypeID] = @fldLogTypeID'.
                ' Called with no parameters, aspParams is an empty array, so no WHERE is added
                ' and the whole table is read.
                strSQL &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
            End If

            ' -- Add the ORDER BY statement.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' -- Using the connection...
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                ' The value is in seconds and equals SqlCommand's default. Fill opens
                ' scConnection for the call and closes it again if it was closed, and leaves
                ' an already open connection open. If the connection holds a pending
                ' transaction, use the overloads that take stTransaction, because SqlClient
                ' rejects a command without it.
                cmdSelect.CommandTimeout = 30
                ' These SqlParameter objects now belong to this command's collection and stay
                ' attached after it is disposed. The same instances cannot be passed to a
                ' later call, so callers create fresh ones each time.
                cmdSelect.Parameters.AddRange(aspParams)

                ' -- Create a new instance of a DataAdapter.
                Using daData As New SqlDataAdapter(cmdSelect)

                    ' -- Fill the DataSet.
                    daData.Fill(dsDataSet, "LogType")

                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                          "clsDbLogType.Fill: Error retrieving data from table " & _
                          """LogType"": " & ex.Message, ex)

        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Fills a <see cref="DataSet" /> with data retrieved from the 'LogType' table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''    The <see cref="DataSet" /> to fill.
    ''' </param>
    ''' <param name="scConnection">
    '''    A <see cref="SqlConnection" /> to the database.
    ''' </param>
    ''' <param name="aspParams">
    '''    An array of <see cref="SqlParameter" /> representing the parameters to be used in the
    '''    WHERE clause of the SQL statement to select records.
    ''' </param>
    ''' <remarks>
    '''    This method assumes that the <see cref="DataSet" /> does not contain a table
    '''    named 'LogType'.  If it does contain a table with this name, an error will
    '''    occur.  The created <see cref="DataTable" /> will be named 'LogType' within
    '''    the <see cref="DataSet" />.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLike( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ParamArray ByVal aspParams() As SqlParameter)

        ' Nothing sets the row order here, so rows come back in whatever order the server
        ' returns them.
        Dim strSQL As String
        Dim asp As SqlParameter
        Dim aryWhere As New List(Of String)

        ' Errors are wrapped as in FillSort, and the message prefix reads 'clsDbLogType.Fill'
        ' for this overload too.
        Try

            ' -- Create the SELECT statement.
            strSQL = "SELECT [fldLogTypeID], " & _
                "[fldLogTypeDescription], " & _
                "[fldLogTypeActive] " & _
                "FROM [LogType]"

            ' -- Add columns, if necessary.
            For Each asp In aspParams

                ' -- Verify that the parameter format is correct.
                If Not (asp.ParameterName.StartsWith("@")) Then
                    ' The column name is derived by removing '@', so a name without it could
                    ' not match its placeholder.
                    Throw New ApplicationException( _
                                  "Parameter name missing leading '@'. Parameter: " & _
                                  asp.ParameterName)
                End If

                ' -- Add columns.
                If (TypeOf asp.Value Is String) Then
                    ' The test looks at the runtime type of Value, not at SqlDbType. A String
                    ' value is matched with LIKE, so the caller supplies the wildcards:
                    ' 'Temp%' matches every description starting with 'Temp'. Without
                    ' wildcards this behaves as equality, but '_', '%' and '[' inside the
                    ' value still act as pattern characters.
                    aryWhere.Add("[" & (asp.ParameterName.Trim(New Char() {"@"c})) & "]" & _
                            " LIKE " & asp.ParameterName)
                Else
                    ' Non-string values, such as a Boolean for [fldLogTypeActive] or a Long
                    ' ID, are compared with '='. DBNull.Value also lands here because it is
                    ' not a String.
                    aryWhere.Add("[" & (asp.ParameterName.Trim(New Char() {"@"c})) & "]" & _
                            " = " & asp.ParameterName)
                End If

            Next

            ' -- Add the WHERE clause.
            If (aryWhere.Count > 0) Then
                ' For example, '@fldLogTypeDescription' = 'Temp%' with '@fldLogTypeActive' =
                ' True gives ' WHERE [fldLogTypeDescription] LIKE @fldLogTypeDescription AND
                ' [fldLogTypeActive] = @fldLogTypeActive'.
                strSQL &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
            End If

            ' -- Using the connection...
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                ' Fill opens and closes a closed scConnection itself, and leaves an open one
                ' open.
                cmdSelect.CommandTimeout = 30
                ' The parameters become owned by this command, so they cannot be reused in
                ' another call.
                cmdSelect.Parameters.AddRange(aspParams)

                ' -- Create a new instance of a DataAdapter.
                Using daData As New SqlDataAdapter(cmdSelect)

                    ' -- Fill the DataSet.
                    daData.Fill(dsDataSet, "LogType")

                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                          "clsDbLogType.Fill: Error retrieving data from table " & _
                          """LogType"": " & ex.Message, ex)

        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Fills a <see cref="DataSet" /> with data retrieved from the 'LogType' table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''    The <see cref="DataSet" /> to fill.
    ''' </param>
    ''' <param name="strOrderBy">
    '''    A SQL ORDER BY clause representing the order in which the results should be returned.
    ''' </param>
    ''' <param name="scConnection">
    '''    A <see cref="SqlConnection" /> to the database.
    ''' </param>
    ''' <param name="aspParams">
    '''    An array of <see cref="SqlParameter" /> representing the parameters to be used in the
    '''    WHERE clause of the SQL statement to select records.
    ''' </param>
    ''' <remarks>
    '''    This method assumes that the <see cref="DataSet" /> does not contain a table
    '''    named 'LogType'.  If it does contain a table with this name, an error will
    '''    occur.  The created <see cref="DataTable" /> will be named 'LogType' within
    '''    the <see cref="DataSet" />.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ParamArray ByVal aspParams() As SqlParameter)

        Dim strSQL As String
        Dim asp As SqlParameter
        Dim aryWhere As New List(Of String)

        Try

            ' -- Create the SELECT statement.
            strSQL = "SELECT [fldLogTypeID], " & _
                "[fldLogTypeDescription], " & _
                "[fldLogTypeActive] " & _
                "FROM [LogType]"

            ' -- Add columns, if necessary.
            For Each asp In aspParams

                ' -- Verify that the parameter format is correct.
                If Not (asp.ParameterName.StartsWith("@")) Then
                    ' A missing '@' would leave the derived column name and its placeholder
                    ' out of step.
                    Throw New ApplicationException( _
                                  "Parameter name missing leading '@'. Parameter: " & _
                                  asp.ParameterName)
                End If

                ' -- Add columns.
                If (TypeOf asp.Value Is String) Then
                    ' String values get LIKE, with wildcards supplied by the caller; 'Temp%'
                    ' matches descriptions beginning with 'Temp'.
                    aryWhere.Add("[" & (asp.ParameterName.Trim(New Char() {"@"c})) & "]" & _
                            " LIKE " & asp.ParameterName)
                Else
                    ' Any non-String Value, including DBNull.Value, is compared with '='.
                    aryWhere.Add("[" & (asp.ParameterName.Trim(New Char() {"@"c})) & "]" & _
                            " = " & asp.ParameterName)
                End If

            Next

            ' -- Add the WHERE clause.
            If (aryWhere.Count > 0) Then
                ' The conditions come before ORDER BY, so the WHERE clause must be in place
                ' before the sort text is appended.
                strSQL &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
            End If

            ' -- Add the ORDER BY statement.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' -- Using the connection...
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                ' Fill opens a closed scConnection for the call only.
                cmdSelect.CommandTimeout = 30
                ' The SqlParameter instances stay tied to this command and cannot be passed to
                ' another call.
                cmdSelect.Parameters.AddRange(aspParams)

                ' -- Create a new instance of a DataAdapter.
                Using daData As New SqlDataAdapter(cmdSelect)

                    ' -- Fill the DataSet.
                    daData.Fill(dsDataSet, "LogType")

                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                          "clsDbLogType.Fill: Error retrieving data from table " & _
                          """LogType"": " & ex.Message, ex)

        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Fills a <see cref="DataSet" /> with data retrieved from the 'LogType' table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''    The <see cref="DataSet" /> to fill.
    ''' </param>
    ''' <param name="lngfldLogTypeID">
    '''    Parameter used to restrict which records are returned.
    ''' </param>
    ''' <remarks>
    '''    This method assumes that the <see cref="DataSet" /> does not contain a table
    '''    named 'LogType'.  If it does contain a table with this name, an error will
    '''    occur.  The created <see cref="DataTable" /> will be named 'LogType' within
    '''    the <see cref="DataSet" />.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
            ByVal lngfldLogTypeID As Long)

        ' Reads only the rows whose ID equals lngfldLogTypeID. No matching row is not an
        ' error.
        Dim strSQL As String

        Try

            ' -- Create the SELECT statement.
            strSQL = "SELECT [fldLogTypeID], " & _
                "[fldLogTypeDescription], " & _
                "[fldLogTypeActive] " & _
                "FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"

            ' -- Using the connection...
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                ' The value is in seconds. Fill opens a closed scConnection itself, but the
                ' connection must not hold a pending transaction.
                cmdSelect.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, so the ID is sent as bigint.
                cmdSelect.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)

                ' -- Create a new instance of a DataAdapter.
                Using daData As New SqlDataAdapter(cmdSelect)

                    ' -- Fill the DataSet.
                    daData.Fill(dsDataSet, "LogType")

                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                          "clsDbLogType.Fill: Error retrieving data from table " & _
                          """LogType"": " & ex.Message, ex)

        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Fills a <see cref="DataSet" /> with data retrieved from the 'LogType' table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''    The <see cref="DataSet" /> to fill.
    ''' </param>
    ''' <param name="strOrderBy">
    '''    A SQL ORDER BY clause representing the order in which the results should be returned.
    ''' </param>
    ''' <param name="lngfldLogTypeID">
    '''    Parameter used to restrict which records are returned.
    ''' </param>
    ''' <remarks>
    '''    This method assumes that the <see cref="DataSet" /> does not contain a table
    '''    named 'LogType'.  If it does contain a table with this name, an error will
    '''    occur.  The created <see cref="DataTable" /> will be named 'LogType' within
    '''    the <see cref="DataSet" />.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal lngfldLogTypeID As Long)

        Dim strSQL As String

        Try

            ' -- Create the SELECT statement.
            strSQL = "SELECT [fldLogTypeID], " & _
                "[fldLogTypeDescription], " & _
                "[fldLogTypeActive] " & _
                "FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            ' -- Using the connection...
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The Long is sent as bigint.
                cmdSelect.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)

                ' -- Create a new instance of a DataAdapter.
                Using daData As New SqlDataAdapter(cmdSelect)

                    ' -- Fill the DataSet.
                    daData.Fill(dsDataSet, "LogType")

                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                          "clsDbLogType.Fill: Error retrieving data from table " & _
                          """LogType"": " & ex.Message, ex)

        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Fills a <see cref="DataSet" /> with data retrieved from the 'LogType' table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''    The <see cref="DataSet" /> to fill.
    ''' </param>
    ''' <param name="stTransaction">
    '''    An instance of a <see cref="SqlTransaction" /> object associated with
    '''    the database transaction.
    ''' </param>
    ''' <remarks>
    '''    This method assumes that the <see cref="DataSet" /> does not contain a table
    '''    named 'LogType'.  If it does contain a table with this name, an error will
    '''    occur.  The created <see cref="DataTable" /> will be named 'LogType' within
    '''    the <see cref="DataSet" />.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction)

        ' There is no WHERE clause, so every row of LogType is loaded.
        Dim strSQL As String

        ' Every failure other than ThreadAbortException comes back as an ApplicationException
        ' with the original as InnerException.
        Try

            ' -- Create the SELECT statement.
            strSQL = "SELECT [fldLogTypeID], " & _
                "[fldLogTypeDescription], " & _
                "[fldLogTypeActive] " & _
                "FROM [LogType]"

            ' -- Using the transaction...
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' scConnection must be the connection stTransaction was started on. SqlClient
                ' refuses a command on a connection with a pending local transaction unless
                ' the command carries that transaction.
                cmdSelect.CommandTimeout = 30

                ' -- Create a new instance of a DataAdapter.
                Using daData As New SqlDataAdapter(cmdSelect)

                    ' -- Fill the DataSet.
                    daData.Fill(dsDataSet, "LogType")

                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                          "clsDbLogType.Fill: Error retrieving data from table " & _
                          """LogType"": " & ex.Message, ex)

        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Fills a <see cref="DataSet" /> with data retrieved from the 'LogType' table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''    The <see cref="DataSet" /> to fill.
    ''' </param>
    ''' <param name="strOrderBy">
    '''    A SQL ORDER BY clause representing the order in which the results should be returned.
    ''' </param>
    ''' <param name="stTransaction">
    '''    An instance of a <see cref="SqlTransaction" /> object associated with
    '''    the database transaction.
    ''' </param>
    ''' <remarks>
    '''    This method assumes that the <see cref="DataSet" /> does not contain a table
    '''    named 'LogType'.  If it does contain a table with this name, an error will
    '''    occur.  The created <see cref="DataTable" /> will be named 'LogType' within
    '''    the <see cref="DataSet" />.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction)

        Dim strSQL As String

        Try

            ' -- Create the SELECT statement.
            strSQL = "SELECT [fldLogTypeID], " & _
                "[fldLogTypeDescription], " & _
                "[fldLogTypeActive] " & _
                "FROM [LogType]" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            ' -- Using the transaction...
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The command runs inside stTransaction, so it sees that transaction's
                ' uncommitted changes.
                cmdSelect.CommandTimeout = 30

                ' -- Create a new instance of a DataAdapter.
                Using daData As New SqlDataAdapter(cmdSelect)

                    ' -- Fill the DataSet.
                    daData.Fill(dsDataSet, "LogType")

                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                          "clsDbLogType.Fill: Error retrieving data from table " & _
                          """LogType"": " & ex.Message, ex)

        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Fills a <see cref="DataSet" /> with data retrieved from the 'LogType' table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''    The <see cref="DataSet" /> to fill.
    ''' </param>
    ''' <param name="stTransaction">
    '''    An instance of a <see cref="SqlTransaction" /> object associated with
    '''    the database transaction.
    ''' </param>
    ''' <param name="aspParams">
    '''    An array of <see cref="SqlParameter" /> representing the parameters to be used in the
    '''    WHERE clause of the SQL statement to select records.
    ''' </param>
    ''' <remarks>
    '''    This method assumes that the <see cref="DataSet" /> does not contain a table
    '''    named 'LogType'.  If it does contain a table with this name, an error will
    '''    occur.  The created <see cref="DataTable" /> will be named 'LogType' within
    '''    the <see cref="DataSet" />.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ParamArray ByVal aspParams() As SqlParameter)

        ' Builds the same equality filter as FillSort, without ORDER BY, inside stTransaction.
        Dim strSQL As String
        Dim asp As SqlParameter
        Dim aryWhere As New List(Of String)

        ' The '@' check's exception is itself wrapped by the catch below, so callers see it as
        ' InnerException.
        Try

            ' -- Create the SELECT statement.
            strSQL = "SELECT [fldLogTypeID], " & _
                "[fldLogTypeDescription], " & _
                "[fldLogTypeActive] " & _
                "FROM [LogType]"

            ' -- Add columns, if necessary.
            For Each asp In aspParams

                ' -- Verify that the parameter format is correct.
                If Not (asp.ParameterName.StartsWith("@")) Then
                    ' The column name is the parameter name with '@' trimmed from both ends;
                    ' '@fldLogTypeID' becomes [fldLogTypeID].
                    Throw New ApplicationException( _
                                  "Parameter name missing leading '@'. Parameter: " & _
                                  asp.ParameterName)
                End If

                ' -- Add columns.
                aryWhere.Add("[" & (asp.ParameterName.Trim(New Char() {"@"c})) & "]" & _
                        " = " & asp.ParameterName)

            Next

            ' -- Add the WHERE clause.
            If (aryWhere.Count > 0) Then
                ' With an empty parameter array no WHERE is added and the whole table is read.
                strSQL &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
            End If

            ' -- Using the transaction...
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' scConnection must be the connection stTransaction belongs to.
                cmdSelect.CommandTimeout = 30
                ' The parameters become owned by this command, so pass new instances on each
                ' call.
                cmdSelect.Parameters.AddRange(aspParams)

                ' -- Create a new instance of a DataAdapter.
                Using daData As New SqlDataAdapter(cmdSelect)

                    ' -- Fill the DataSet.
                    daData.Fill(dsDataSet, "LogType")

                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                          "clsDbLogType.Fill: Error retrieving data from table " & _
                          """LogType"": " & ex.Message, ex)

        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Fills a <see cref="DataSet" /> with data retrieved from the 'LogType' table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''    The <see cref="DataSet" /> to fill.
    ''' </param>
    ''' <param name="strOrderBy">
    '''    A SQL ORDER BY clause representing the order in which the results should be returned.
    ''' </param>
    ''' <param name="stTransaction">
    '''    An instance of a <see cref="SqlTransaction" /> object associated with
    '''    the database transaction.
    ''' </param>
    ''' <param name="aspParams">
    '''    An array of <see cref="SqlParameter" /> representing the parameters to be used in the
    '''    WHERE clause of the SQL statement to select records.
    ''' </param>
    ''' <remarks>
    '''    This method assumes that the <see cref="DataSet" /> does not contain a table
    '''    named 'LogType'.  If it does contain a table with this name, an error will
    '''    occur.  The created <see cref="DataTable" /> will be named 'LogType' within
    '''    the <see cref="DataSet" />.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ParamArray ByVal aspParams() As SqlParameter)

        Dim strSQL As String
        Dim asp As SqlParameter
        Dim aryWhere As New List(Of String)

        Try

            ' -- Create the SELECT statement.
            strSQL = "SELECT [fldLogTypeID], " & _
                "[fldLogTypeDescription], " & _
                "[fldLogTypeActive] " & _
                "FROM [LogType]"

            ' -- Add columns, if necessary.
            For Each asp In aspParams

                ' -- Verify that the parameter format is correct.
                If Not (asp.ParameterName.StartsWith("@")) Then
                    ' A missing '@' would break the match between the derived column and its
                    ' placeholder.
                    Throw New ApplicationException( _
                                  "Parameter name missing leading '@'. Parameter: " & _
                                  asp.ParameterName)
                End If

                ' -- Add columns.
                aryWhere.Add("[" & (asp.ParameterName.Trim(New Char() {"@"c})) & "]" & _
                        " = " & asp.ParameterName)

            Next

            ' -- Add the WHERE clause.
            If (aryWhere.Count > 0) Then
                ' Conditions are joined with AND in parameter order, and the WHERE clause must
                ' precede ORDER BY.
                strSQL &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
            End If

            ' -- Add the ORDER BY statement.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' -- Using the transaction...
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The command carries stTransaction, as SqlClient requires on a connection
                ' with a pending transaction.
                cmdSelect.CommandTimeout = 30
                ' The SqlParameter instances cannot be added to another command afterwards.
                cmdSelect.Parameters.AddRange(aspParams)

                ' -- Create a new instance of a DataAdapter.
                Using daData As New SqlDataAdapter(cmdSelect)

                    ' -- Fill the DataSet.
                    daData.Fill(dsDataSet, "LogType")

                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                          "clsDbLogType.Fill: Error retrieving data from table " & _
                          """LogType"": " & ex.Message, ex)

        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Fills a <see cref="DataSet" /> with data retrieved from the 'LogType' table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''    The <see cref="DataSet" /> to fill.
    ''' </param>
    ''' <param name="stTransaction">
    '''    An instance of a <see cref="SqlTransaction" /> object associated with
    '''    the database transaction.
    ''' </param>
    ''' <param name="aspParams">
    '''    An array of <see cref="SqlParameter" /> representing the parameters to be used in the
    '''    WHERE clause of the SQL statement to select records.
    ''' </param>
    ''' <remarks>
    '''    This method assumes that the <see cref="DataSet" /> does not contain a table
    '''    named 'LogType'.  If it does contain a table with this name, an error will
    '''    occur.  The created <see cref="DataTable" /> will be named 'LogType' within
    '''    the <see cref="DataSet" />.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ParamArray ByVal aspParams() As SqlParameter)

        ' Builds the same LIKE-or-equality filter as FillLike, inside stTransaction and
        ' without a sort.
        Dim strSQL As String
        Dim asp As SqlParameter
        Dim aryWhere As New List(Of String)

        Try

            ' -- Create the SELECT statement.
            strSQL = "SELECT [fldLogTypeID], " & _
                "[fldLogTypeDescription], " & _
                "[fldLogTypeActive] " & _
                "FROM [LogType]"

            ' -- Add columns, if necessary.
            For Each asp In aspParams

                ' -- Verify that the parameter format is correct.
                If Not (asp.ParameterName.StartsWith("@")) Then
                    ' The column name comes from the parameter name, so the '@' prefix is
                    ' required.
                    Throw New ApplicationException( _
                                  "Parameter name missing leading '@'. Parameter: " & _
                                  asp.ParameterName)
                End If

                ' -- Add columns.
                If (TypeOf asp.Value Is String) Then
                    ' The choice depends on the runtime type of Value. Strings use LIKE, so
                    ' the caller supplies wildcards such as 'Temp%'.
                    aryWhere.Add("[" & (asp.ParameterName.Trim(New Char() {"@"c})) & "]" & _
                            " LIKE " & asp.ParameterName)
                Else
                    ' Booleans, numbers and DBNull.Value are compared with '='.
                    aryWhere.Add("[" & (asp.ParameterName.Trim(New Char() {"@"c})) & "]" & _
                            " = " & asp.ParameterName)
                End If

            Next

            ' -- Add the WHERE clause.
            If (aryWhere.Count > 0) Then
                ' With no parameters no WHERE is added and every row is read.
                strSQL &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
            End If

            ' -- Using the transaction...
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' scConnection must be the connection stTransaction was started on.
                cmdSelect.CommandTimeout = 30
                ' The parameters stay owned by this command after it is disposed.
                cmdSelect.Parameters.AddRange(aspParams)

                ' -- Create a new instance of a DataAdapter.
                Using daData As New SqlDataAdapter(cmdSelect)

                    ' -- Fill the DataSet.
                    daData.Fill(dsDataSet, "LogType")

                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                          "clsDbLogType.Fill: Error retrieving data from table " & _
                          """LogType"": " & ex.Message, ex)

        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Fills a <see cref="DataSet" /> with data retrieved from the 'LogType' table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''    The <see cref="DataSet" /> to fill.
    ''' </param>
    ''' <param name="strOrderBy">
    '''    A SQL ORDER BY clause representing the order in which the results should be returned.
    ''' </param>
    ''' <param name="stTransaction">
    '''    An instance of a <see cref="SqlTransaction" /> object associated with
    '''    the database transaction.
    ''' </param>
    ''' <param name="aspParams">
    '''    An array of <see cref="SqlParameter" /> representing the parameters to be used in the
    '''    WHERE clause of the SQL statement to select records.
    ''' </param>
    ''' <remarks>
    '''    This method assumes that the <see cref="DataSet" /> does not contain a table
    '''    named 'LogType'.  If it does contain a table with this name, an error will
    '''    occur.  The created <see cref="DataTable" /> will be named 'LogType' within
    '''    the <see cref="DataSet" />.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ParamArray ByVal aspParams() As SqlParameter)

        Dim strSQL As String
        Dim asp As SqlParameter
        Dim aryWhere As New List(Of String)

        Try

            ' -- Create the SELECT statement.
            strSQL = "SELECT [fldLogTypeID], " & _
                "[fldLogTypeDescription], " & _
                "[fldLogTypeActive] " & _
                "FROM [LogType]"

            ' -- Add columns, if necessary.
            For Each asp In aspParams

                ' -- Verify that the parameter format is correct.
                If Not (asp.ParameterName.StartsWith("@")) Then
                    ' A missing '@' would leave the derived column name and its placeholder
                    ' out of step.
                    Throw New ApplicationException( _
                                  "Parameter name missing leading '@'. Parameter: " & _
                                  asp.ParameterName)
                End If

                ' -- Add columns.
                If (TypeOf asp.Value Is String) Then
                    ' String values get LIKE with caller-supplied wildcards; '_', '%' and '['
                    ' in the value are pattern characters.
                    aryWhere.Add("[" & (asp.ParameterName.Trim(New Char() {"@"c})) & "]" & _
                            " LIKE " & asp.ParameterName)
                Else
                    ' Any non-String Value is compared with '='.
                    aryWhere.Add("[" & (asp.ParameterName.Trim(New Char() {"@"c})) & "]" & _
                            " = " & asp.ParameterName)
                End If

            Next

            ' -- Add the WHERE clause.
            If (aryWhere.Count > 0) Then
                ' The WHERE clause is appended before ORDER BY, which must come last.
                strSQL &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
            End If

            ' -- Add the ORDER BY statement.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' -- Using the transaction...
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The command carries stTransaction, so it works on a connection with that
                ' pending transaction.
                cmdSelect.CommandTimeout = 30
                ' Fresh SqlParameter instances are needed for each call.
                cmdSelect.Parameters.AddRange(aspParams)

                ' -- Create a new instance of a DataAdapter.
                Using daData As New SqlDataAdapter(cmdSelect)

                    ' -- Fill the DataSet.
                    daData.Fill(dsDataSet, "LogType")

                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                          "clsDbLogType.Fill: Error retrieving data from table " & _
                          """LogType"": " & ex.Message, ex)

        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Fills a <see cref="DataSet" /> with data retrieved from the 'LogType' table.
    ''' </summary>
    ''' <param name="dsDataSet">
    '''    The <see cref="DataSet" /> to fill.
    ''' </param>
    ''' <param name="stTransaction">
    '''    An instance of a <see cref="SqlTransaction" /> object associated with
    '''    the database transaction.
    ''' </param>
    ''' <param name="lngfldLogTypeID">
    '''    Parameter used to restrict which records are returned.
    ''' </param>
    ''' <remarks>
    '''    This method assumes that the <see cref="DataSet" /> does not contain a table
    '''    named 'LogType'.  If it does contain a table with this name, an error will
    '''    occur.  The created <see cref="DataTable" /> will be named 'LogType' within
    '''    the <see cref="DataSet" />.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldLogTypeID As Long)

        ' Reads the rows matching lngfldLogTypeID inside stTransaction. No match is not an
        ' error.
        Dim strSQL As String

        Try

            ' -- Create the SELECT statement.
            strSQL = "SELECT [fldLogTypeID], " & _
                "[fldLogTypeDescription], " & _
                "[fldLogTypeActive] " & _
                "FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"

            ' -- Using the transaction...
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' scConnection must be the connection stTransaction belongs to.
                cmdSelect.CommandTimeout = 30
                ' The Long is sent as bigint.
                cmdSelect.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)

                ' -- Create a new instance of a DataAdapter.
                Using daData As New SqlDataAdapter(cmdSelect)

                    ' -- Fill the DataSet.
                    daData.Fill(dsDataSet, "LogType")

                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                          "clsDbLogType.Fill: Error retrieving data from table " & _
                          """LogType"": " & ex.Message, ex)

        End Try

    End Sub


#End Region

#Region " DELETE Methods "


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Deletes data from the 'LogType' table.
    ''' </summary>
    ''' <param name="lngfldLogTypeID">
    '''    Parameter used to identify which record(s) to be deleted.
    ''' </param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete( _
            ByVal lngfldLogTypeID As Long)

        ' Opens its own connection from modGlobals.Connection.PcsConnectionString, so this
        ' delete runs outside any transaction the caller holds on another connection.
        Dim strSQL As String

        Try

            ' -- Create the DELETE statement.
            strSQL = "DELETE FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"

            ' -- Using the connection...
            Using cnConnect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' End Using closes the connection on every exit path, including when
                ' ExecuteNonQuery throws.
                cnConnect.Open()

                ' -- Using the SqlCommand object...
                Using cmdDelete As New SqlCommand(strSQL, cnConnect)
                    ' The value is in seconds and equals SqlCommand's default.
                    cmdDelete.CommandTimeout = 30

                    ' -- Add parameters.
                    cmdDelete.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)

                    ' -- Execute the query.
                    cmdDelete.ExecuteNonQuery()

                End Using    ' -- cmdDelete
                ' The row count from ExecuteNonQuery is discarded, so deleting an ID that has
                ' no row is not an error. End Using would close the connection as well.
                cnConnect.Close()

            End Using    ' -- cnConnect

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                     "clsDbLogType.Delete: Error deleting data from table ""LogType"": " & _
                     ex.Message, ex)

        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Deletes data from the 'LogType' table.
    ''' </summary>
    ''' <param name="aspParams">
    '''    An array of <see cref="SqlParameter" /> representing the parameters to be used in the
    '''    WHERE clause of the SQL statement to delete records.
    ''' </param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete(ParamArray ByVal aspParams() As SqlParameter)

        ' With no parameters no WHERE clause is built, and the DELETE applies to every row of
        ' LogType.
        Dim strSQL As String
        Dim asp As SqlParameter
        Dim aryWhere As New List(Of String)

        Try

            ' -- Create the DELETE statement.
            strSQL = "DELETE FROM [LogType]"

            ' -- Using the connection...
            Using cnConnect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened before the parameter names are checked. If that
                ' check throws, End Using still closes it.
                cnConnect.Open()

                ' -- Add columns, if necessary.
                For Each asp In aspParams

                    ' -- Verify that the parameter format is correct.
                    If Not (asp.ParameterName.StartsWith("@")) Then
                        ' The column name is the parameter name minus '@', so the prefix is
                        ' required for the placeholder to match.
                        Throw New ApplicationException( _
                                      "Parameter name missing leading '@'. Parameter: " & _
                                      asp.ParameterName)
                    End If

                    ' -- Add columns.
                    aryWhere.Add("[" & (asp.ParameterName.Trim(New Char() {"@"c})) & "]" & _
                            " = " & asp.ParameterName)

                Next

                ' -- Add the WHERE clause.
                If (aryWhere.Count > 0) Then
                    ' For example, '@fldLogTypeActive' = False gives 'DELETE FROM [LogType]
                    ' WHERE [fldLogTypeActive] = @fldLogTypeActive'.
                    strSQL &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
                End If

                ' -- Using the SqlCommand object...
                Using cmdDelete As New SqlCommand(strSQL, cnConnect)
                    cmdDelete.CommandTimeout = 30
                    ' The SqlParameter instances become owned by this command and cannot be
                    ' passed to another call.
                    cmdDelete.Parameters.AddRange(aspParams)

                    ' -- Execute the query.
                    cmdDelete.ExecuteNonQuery()

                End Using    ' -- cmdDelete
                ' The affected-row count is not checked, so zero deleted rows raises nothing.
                cnConnect.Close()

            End Using    ' -- cnConnect

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                     "clsDbLogType.Delete: Error deleting data from table ""LogType"": " & _
                     ex.Message, ex)

        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Deletes data from the 'LogType' table.
    ''' </summary>
    ''' <param name="scConnection">
    '''    A <see cref="SqlConnection" /> to the database.
    ''' </param>
    ''' <param name="lngfldLogTypeID">
    '''    Parameter used to identify which record(s) to be deleted.
    ''' </param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
            ByVal lngfldLogTypeID As Long)

        ' scConnection must already be open, because ExecuteNonQuery does not open it the way
        ' Fill does. It must also not hold a pending transaction; use the stTransaction
        ' overload in that case.
        Dim strSQL As String

        Try

            ' -- Create the DELETE statement.
            strSQL = "DELETE FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"

            ' -- Using the SqlCommand object...
            Using cmdDelete As New SqlCommand(strSQL, scConnection)
                ' The value is in seconds. The row count is discarded, so an absent ID is not
                ' an error.
                cmdDelete.CommandTimeout = 30

                ' -- Add parameters.
                cmdDelete.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)

                ' -- Execute the query.
                cmdDelete.ExecuteNonQuery()

            End Using    ' -- cmdDelete

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                     "clsDbLogType.Delete: Error deleting data from table ""LogType"": " & _
                     ex.Message, ex)

        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Deletes data from the 'LogType' table.
    ''' </summary>
    ''' <param name="scConnection">
    '''    A <see cref="SqlConnection" /> to the database.
    ''' </param>
    ''' <param name="aspParams">
    '''    An array of <see cref="SqlParameter" /> representing the parameters to be used in the
    '''    WHERE clause of the SQL statement to delete records.
    ''' </param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
            ParamArray ByVal aspParams() As SqlParameter)

        ' scConnection must already be open. With no parameters the DELETE has no WHERE clause
        ' and applies to every row.
        Dim strSQL As String
        Dim asp As SqlParameter
        Dim aryWhere As New List(Of String)

        Try

            ' -- Create the DELETE statement.
            strSQL = "DELETE FROM [LogType]"

            ' -- Add columns, if necessary.
            For Each asp In aspParams

                ' -- Verify that the parameter format is correct.
                If Not (asp.ParameterName.StartsWith("@")) Then
                    ' A missing '@' would leave the derived column and its placeholder out of
                    ' step.
                    Throw New ApplicationException( _
                                  "Parameter name missing leading '@'. Parameter: " & _
                                  asp.ParameterName)
                End If

                ' -- Add columns.
                aryWhere.Add("[" & (asp.ParameterName.Trim(New Char() {"@"c})) & "]" & _
                        " = " & asp.ParameterName)

            Next

            ' -- Add the WHERE clause.
            If (aryWhere.Count > 0) Then
                ' Conditions are joined with AND, so a row is deleted only if it matches every
                ' parameter.
                strSQL &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
            End If

            ' -- Using the SqlCommand object...
            Using cmdDelete As New SqlCommand(strSQL, scConnection)
                ' The value is in seconds, and ExecuteNonQuery needs an open connection.
                cmdDelete.CommandTimeout = 30
                ' The parameters become owned by this command, so pass new instances on each
                ' call.
                cmdDelete.Parameters.AddRange(aspParams)

                ' -- Execute the query.
                cmdDelete.ExecuteNonQuery()

            End Using    ' -- cmdDelete

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                     "clsDbLogType.Delete: Error deleting data from table ""LogType"": " & _
                     ex.Message, ex)

        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Deletes data from the 'LogType' table.
    ''' </summary>
    ''' <param name="scConnection">
    '''    A <see cref="SqlConnection" /> to the database.
    ''' </param>
    ''' <param name="stTransaction">
    '''    An instance of a <see cref="SqlTransaction" /> object associated with
    '''    the database transaction.
    ''' </param>
    ''' <param name="lngfldLogTypeID">
    '''    Parameter used to identify which record(s) to be deleted.
    ''' </param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldLogTypeID As Long)

        ' Runs inside stTransaction, so the delete takes effect only when the caller commits
        ' and is undone by a rollback.
        Dim strSQL As String

        Try

            ' -- Create the DELETE statement.
            strSQL = "DELETE FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"

            ' -- Using the SqlCommand object...
            Using cmdDelete As New SqlCommand(strSQL, scConnection, stTransaction)
                ' scConnection must be the open connection stTransaction was started on.
                cmdDelete.CommandTimeout = 30

                ' -- Add parameters.
                cmdDelete.Parameters.AddWithValue("@fldLogTypeID", lngfldLogTypeID)

                ' -- Execute the query.
                cmdDelete.ExecuteNonQuery()

            End Using    ' -- cmdDelete

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                     "clsDbLogType.Delete: Error deleting data from table ""LogType"": " & _
                     ex.Message, ex)

        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''    Deletes data from the 'LogType' table.
    ''' </summary>
    ''' <param name="scConnection">
    '''    A <see cref="SqlConnection" /> to the database.
    ''' </param>
    ''' <param name="stTransaction">
    '''    An instance of a <see cref="SqlTransaction" /> object associated with
    '''    the database transaction.
    ''' </param>
    ''' <param name="aspParams">
    '''    An array of <see cref="SqlParameter" /> representing the parameters to be used in the
    '''    WHERE clause of the SQL statement to delete records.
    ''' </param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ParamArray ByVal aspParams() As SqlParameter)

        ' Runs inside stTransaction. With no parameters the DELETE applies to every row, still
        ' subject to the caller's commit or rollback.
        Dim strSQL As String
        Dim asp As SqlParameter
        Dim aryWhere As New List(Of String)

        Try

            ' -- Create the DELETE statement.
            strSQL = "DELETE FROM [LogType]"

            ' -- Add columns, if necessary.
            For Each asp In aspParams

                ' -- Verify that the parameter format is correct.
                If Not (asp.ParameterName.StartsWith("@")) Then
                    ' The column name is derived from the parameter name, so the '@' prefix is
                    ' required.
                    Throw New ApplicationException( _
                                  "Parameter name missing leading '@'. Parameter: " & _
                                  asp.ParameterName)
                End If

                ' -- Add columns.
                aryWhere.Add("[" & (asp.ParameterName.Trim(New Char() {"@"c})) & "]" & _
                        " = " & asp.ParameterName)

            Next

            ' -- Add the WHERE clause.
            If (aryWhere.Count > 0) Then
                ' For example, '@fldLogTypeID' = 7 gives 'DELETE FROM [LogType] WHERE
                ' [fldLogTypeID] = @fldLogTypeID'.
                strSQL &= " WHERE " & String.Join(" AND ", aryWhere.ToArray)
            End If

            ' -- Using the SqlCommand object...
            Using cmdDelete As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The command carries stTransaction, as SqlClient requires on a connection
                ' with a pending transaction.
                cmdDelete.CommandTimeout = 30
                ' The SqlParameter instances cannot be added to another command afterwards.
                cmdDelete.Parameters.AddRange(aspParams)

                ' -- Execute the query.
                cmdDelete.ExecuteNonQuery()

            End Using    ' -- cmdDelete

        Catch exThread As System.Threading.ThreadAbortException

            ' -- This only occurs when a running thread has been killed.
            Throw

        Catch ex As Exception

            ' -- Raise an error in the calling method.
            Throw New ApplicationException( _
                     "clsDbLogType.Delete: Error deleting data from table ""LogType"": " & _
                     ex.Message, ex)

        End Try

    End Sub


#End Region

End Class
