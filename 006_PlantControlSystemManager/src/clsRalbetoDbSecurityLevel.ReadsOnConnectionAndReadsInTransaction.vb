#Region " Imports "

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

#End Region

Partial Friend NotInheritable Class clsRalbetoDbSecurityLevel

#Region " DataSet Accessors "

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a populated and filled <see cref="clsRalbetoDsSecurityLevel">clsRalbetoDsSecurityLevel</see>.
    ''' </summary>
    ''' <param name="strOrderBy">"ORDER BY" column name(s) separated by 
    '''     commas.</param>
    ''' <param name="scConnection">Required.  The <see cref="SqlConnection">SqlConnection</see> used 
    '''     to connect to the current database.</param>
    ''' ---------------------------------------------------------------------------
Friend Shared Function GetDataSetSort( _
ByVal strOrderBy As String, _
ByVal scConnection As SqlConnection, _
intSecurityLevelID as Integer _
) As clsRalbetoDsSecurityLevel

        ' This returns the rows with the given ID, sorted by strOrderBy. The command is
        ' created without a transaction. SqlClient refuses to run it on a connection that has
        ' a pending local transaction, so use it only when none is open on scConnection.
        Try

            ' The " " between @SecurityLevelID and ORDER BY is required. Without it the text
            ' would run together as "@SecurityLevelIDORDER BY", and the statement would fail.
            ' ValidateOrderBy runs here, inside the Try, so a rejected list is reported
            ' through the handler below before any database access.
            Dim strSelect As String = "" & _
              "SELECT [SecurityLevelID], [SecurityLevelDescription], " & _
              "[SecurityLevelActive] " & _
              "FROM [SecurityLevel] WHERE [SecurityLevelID] = @SecurityLevelID" & " " & _
              "ORDER BY " & ValidateOrderBy(strOrderBy)

            Using sqlCommand As New SqlCommand(strSelect, scConnection)

                ' The timeout is 15 seconds rather than the SqlCommand default of 30. If it
                ' expires, a SqlException is raised and wrapped by the handler below.
                sqlCommand.CommandTimeout = 15

                ' Add any parameter for the WHERE clause.
                '
                sqlCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    Dim dsSecurityLevel As New clsRalbetoDsSecurityLevel()
                    ' Fill opens scConnection if it is closed and closes it again afterwards;
                    ' a connection that is already open is left open. Rows go into the dataset
                    ' table named "SecurityLevel", and Fill creates that table if the dataset
                    ' has none by that name.
                    sqlDataAdapter.Fill(dsSecurityLevel, "SecurityLevel")
                    Return dsSecurityLevel

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' This handler must stay before the general Exception handler, because VB uses the
            ' first Catch that matches. Rethrowing here keeps a thread abort from being
            ' wrapped into an ApplicationException.
            Throw

        Catch ex As Exception

            ' Every other failure is wrapped, including a SQL error, a timeout, a closed or
            ' Nothing connection, or a rejected ORDER BY list. The original exception is kept
            ' as InnerException. Note that the prefix in this message reads GetDataSet.
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataSet: Error retrieving data from table """ & _
              "SecurityLevel" & """: " & ex.Message, ex)

        End Try

    End Function

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a populated and filled <see cref="clsRalbetoDsSecurityLevel">clsRalbetoDsSecurityLevel</see>.
    ''' </summary>
    ''' <param name="scConnection">Required.  The <see cref="SqlConnection">SqlConnection</see> used 
    '''     to connect to the current database.</param>
    ''' ---------------------------------------------------------------------------
Friend Shared Function GetRecord( _
ByVal scConnection As SqlConnection, _
intSecurityLevelID as Integer _
) As clsRalbetoDsSecurityLevel

        ' This reads the row with the given ID into a new dataset, with no sort and no
        ' transaction. An ID with no row gives an empty table, not an error.
        Try

            Dim strSelect As String = "" & _
              "SELECT [SecurityLevelID], [SecurityLevelDescription], " & _
              "[SecurityLevelActive] " & _
              "FROM [SecurityLevel] WHERE [SecurityLevelID] = @SecurityLevelID"

            Using sqlCommand As New SqlCommand(strSelect, scConnection)

                sqlCommand.CommandTimeout = 15

                ' Add any parameter for the WHERE clause.
                '
                sqlCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    Dim dsSecurityLevel As New clsRalbetoDsSecurityLevel()
                    sqlDataAdapter.Fill(dsSecurityLevel, "SecurityLevel")
                    Return dsSecurityLevel

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetRecord: Error retrieving data from table """ & _
              "SecurityLevel" & """: " & ex.Message, ex)

        End Try

    End Function

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a populated and filled <see cref="clsRalbetoDsSecurityLevel">clsRalbetoDsSecurityLevel</see>.
    ''' </summary>
    ''' <param name="scConnection">Required.  The <see cref="SqlConnection">SqlConnection</see> used 
    '''     to connect to the current database.</param>
    ''' <param name="aspParams">Optional additional parameters used in the WHERE clause.</param>
    ''' <remarks>This is used to return a single record or multiple records that exactly match the
    ''' values of the passed parameters.</remarks>
    ''' ---------------------------------------------------------------------------
    Friend Shared Function GetRecord( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevel

        ' Every parameter is matched exactly, including strings; see GetRecordLike for LIKE
        ' matching.
        Try

            ' Each parameter becomes one condition, and all conditions are joined with AND.
            ' Trim removes '@' from both ends of the name, so "@SecurityLevelActive" becomes
            ' "[SecurityLevelActive] = @SecurityLevelActive". The parameter name must
            ' therefore equal a column name. With no parameters there is no WHERE clause, and
            ' every row is returned.
            Dim aslstConditions As New List(Of String)          ' List of conditions used to form the WHERE clause based on the parameters.
            Dim strWhereClause As String                        ' Complete WHERE clause.
            Dim strSQLCommand As String                         ' Complete SQL command statement.

            ' Prepare the basic SQL command 'SELECT' statement.
            '
            strSQLCommand = "SELECT [SecurityLevelID], [SecurityLevelDescription], " & _
                  "[SecurityLevelActive] " & _
                  "FROM [SecurityLevel]"

            ' Add any additional conditions to the SQL command and provide their associated parameters
            ' to the SQL command.
            '
            For Each aParam As SqlParameter In aspParams

                ' Check the parameter to make sure it begins with "@".
                '
                If Not (aParam.ParameterName.StartsWith("@")) Then
                    ' This throw is inside the Try, so the general handler below wraps it
                    ' again. The caller sees "clsRalbetoDbSecurityLevel.GetRecord: Error
                    ' retrieving data from table "SecurityLevel": Parameter name missing
                    ' leading '@'. ..." with this exception as InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                  aParam.ParameterName)
                End If

                ' Add the parameter name to the Condition list.
                '
                aslstConditions.Add("[" & aParam.ParameterName.Trim(New Char() {"@"c}) & _
                  "] = " & aParam.ParameterName)

            Next

            ' Assemble the complete WHERE clause and add it to the current SQL command.
            '
            If (aslstConditions.Count > 0) Then

                ' Assemble the complete WHERE clause.
                '
                strWhereClause = " WHERE " & Join(aslstConditions.ToArray, " AND ")

                ' Add the Where clause to the SQL command.
                '
                strSQLCommand &= strWhereClause

            End If

            ' If a SQL command is provided, use it when querying the database.
            '
            Using sqlCommand As New SqlCommand(strSQLCommand, scConnection)

                ' The caller's SqlParameter objects are added to this command's collection. A
                ' parameter object can belong to only one collection, so an instance already
                ' held by another command makes AddRange throw. Pass new instances on each
                ' call.
                sqlCommand.CommandTimeout = 15

                ' Add any parameters there are in this command.
                '
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    Dim dsSecurityLevel As New clsRalbetoDsSecurityLevel()
                    sqlDataAdapter.Fill(dsSecurityLevel, "SecurityLevel")
                    Return dsSecurityLevel

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' This is the same wrapping as the ID overload, so callers cannot tell the two
            ' GetRecord overloads apart from the message.
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetRecord: Error retrieving data from table """ & _
                                          "SecurityLevel" & """: " & ex.Message, ex)

        End Try

    End Function

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a populated and filled <see cref="clsRalbetoDsSecurityLevel">clsRalbetoDsSecurityLevel</see>.
    ''' </summary>
    ''' <param name="scConnection">Required.  The <see cref="SqlConnection">SqlConnection</see> used 
    '''     to connect to the current database.</param>
    ''' <param name="aspParams">Optional additional parameters used in the WHERE clause.</param>
    ''' <remarks>This is used to return a single record or multiple records that match the
    ''' values of the passed parameters.  If a String value is passed, it is used with 
    ''' the "LIKE" command. Otherwise, the value is used in an exact match.</remarks>
    ''' ---------------------------------------------------------------------------
    Friend Shared Function GetRecordLike( _
      ByVal scConnection As SqlConnection, _
      ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSecurityLevel

        ' String values are matched with LIKE, and any wildcards must be supplied by the
        ' caller. All other values are matched exactly. The conditions are ANDed, and no
        ' parameters returns the whole table.
        Try

            ' The choice between LIKE and = depends on the type of aParam.Value, not on
            ' SqlDbType. A parameter typed as NVarChar whose Value is DBNull.Value or Nothing
            ' therefore takes the exact branch.
            Dim aslstConditions As New List(Of String)          ' List of conditions used to form the WHERE clause based on the parameters.
            Dim strWhereClause As String                        ' Complete WHERE clause.
            Dim strSQLCommand As String                         ' Complete SQL command statement.

            ' Prepare the basic SQL command 'SELECT' statement.
            '
            strSQLCommand = "SELECT [SecurityLevelID], [SecurityLevelDescription], " & _
                  "[SecurityLevelActive] " & _
                  "FROM [SecurityLevel]"

            ' Add any additional conditions to the SQL command and provide their associated parameters
            ' to the SQL command.
            '
            For Each aParam As SqlParameter In aspParams

                ' Check the parameter to make sure it begins with "@".
                '
                If Not (aParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                  aParam.ParameterName)
                End If

                ' Add the parameter name to the Condition list, checking to see if the parameter is 
                ' a String for a LIKE statement or another instance (number, date, boolean) for an 
                ' exact match.
                '
                If TypeOf aParam.Value Is String Then
                    ' For example, Value "Oper%" on "@SecurityLevelDescription" gives
                    ' "[SecurityLevelDescription] LIKE @SecurityLevelDescription", which
                    ' matches descriptions starting with "Oper". A value with no %, _ or [
                    ' matches only the whole text.
                    aslstConditions.Add("[" & aParam.ParameterName.Trim(New Char() {"@"c}) & _
                      "] LIKE " & aParam.ParameterName)
                Else
                    ' Under SQL Server's default ANSI_NULLS ON, "= NULL" is never true, so a
                    ' DBNull.Value parameter here selects no rows.
                    aslstConditions.Add("[" & aParam.ParameterName.Trim(New Char() {"@"c}) & _
                      "] = " & aParam.ParameterName)
                End If


            Next

            ' Assemble the complete WHERE clause and add it to the current SQL command.
            '
            If (aslstConditions.Count > 0) Then

                ' Assemble the complete WHERE clause.
                '
                strWhereClause = " WHERE " & Join(aslstConditions.ToArray, " AND ")

                ' Add the Where clause to the SQL command.
                '
                strSQLCommand &= strWhereClause

            End If

            ' If a SQL command is provided, use it when querying the database.
            '
            Using sqlCommand As New SqlCommand(strSQLCommand, scConnection)

                sqlCommand.CommandTimeout = 15

                ' Add any parameters there are in this command.
                '
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    Dim dsSecurityLevel As New clsRalbetoDsSecurityLevel()
                    sqlDataAdapter.Fill(dsSecurityLevel, "SecurityLevel")
                    Return dsSecurityLevel

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The message prefix reads GetRecord, not GetRecordLike.
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetRecord: Error retrieving data from table """ & _
                                          "SecurityLevel" & """: " & ex.Message, ex)

        End Try

    End Function

#Region " DataRow Accessors "

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a populated <see cref="clsRalbetoDtSecurityLevel">clsRalbetoDtSecurityLevel</see> 
    ''' <see cref="clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel">clsRalbetoDrSecurityLevel</see>
    ''' or Nothing if no matching row is found.
    ''' </summary>
    ''' <param name="scConnection">Required.  The <see cref="SqlConnection">SqlConnection</see> used 
    '''     to connect to the current database.</param>
    ''' <param name="Transaction">Options <see cref="SqlTransaction">SqlTransaction</see> through
    '''     which the Transaction is implemented.  If 'Transaction' is Nothing, then 
    ''' no Transaction is used..</param>
    ''' ---------------------------------------------------------------------------
Friend Shared Function GetDataRow( _
ByVal scConnection As SqlConnection, _
ByVal stTransaction As SqlTransaction _
) As clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel

        ' This reads the whole table and returns only its first row, or Nothing when the table
        ' is empty. There is no ORDER BY, so SQL Server does not fix which row comes first
        ' when there are several.
        Dim drSecurityLevel As clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel = Nothing

        Try

            Dim strSelect As String = "" & _
              "SELECT [SecurityLevelID], [SecurityLevelDescription], " & _
              "[SecurityLevelActive] " & _
              "FROM [SecurityLevel]"

            ' stTransaction must belong to scConnection. It may be Nothing only when the
            ' connection has no pending local transaction; otherwise SqlClient refuses to run
            ' the command.
            Using sqlCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                sqlCommand.CommandTimeout = 15

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    Using dtSecurityLevel As New clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel()
                        sqlDataAdapter.Fill(dtSecurityLevel)
                        ' This guard is why an empty result gives Nothing instead of an
                        ' IndexOutOfRangeException inside the Try.
                        If (dtSecurityLevel.Rows.Count > 0) Then
                            drSecurityLevel = dtSecurityLevel.Rows(0)
                        End If
                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' A failure to read is reported as an exception and is never turned into a Nothing
            ' return.
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataRow: Error retrieving data from table """ & _
              "SecurityLevel" & """: " & ex.Message, ex)

        End Try

        ' If a row is found, return it.  Otherwise, return Nothing.
        '
        Return drSecurityLevel

    End Function

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a populated <see cref="clsRalbetoDtSecurityLevel">clsRalbetoDtSecurityLevel</see> 
    ''' <see cref="clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel">clsRalbetoDrSecurityLevel</see>
    ''' or Nothing if no matching row is found.
    ''' </summary>
    ''' <param name="scConnection">Required.  The <see cref="SqlConnection">SqlConnection</see> used 
    '''     to connect to the current database.</param>
    ''' <param name="Transaction">Options <see cref="SqlTransaction">SqlTransaction</see> through
    '''     which the Transaction is implemented.  If 'Transaction' is Nothing, then 
    ''' no Transaction is used..</param>
    ''' <param name="aspParams">Optional additional parameters used in the WHERE clause.</param>
    ''' ---------------------------------------------------------------------------
    Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) _
    As clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel

        ' All conditions are exact matches joined with AND. When several rows match, all of
        ' them are read, only the first is returned, and the rest are discarded. With no ORDER
        ' BY, which row comes first is not fixed.
        Dim drSecurityLevel As clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel = Nothing

        Try

            ' Example: "@SecurityLevelID" with value 3 gives " WHERE [SecurityLevelID] =
            ' @SecurityLevelID".
            Dim aslstConditions As New List(Of String)          ' List of conditions used to form the WHERE clause based on the parameters.
            Dim strWhereClause As String                        ' Complete WHERE clause.
            Dim strSQLCommand As String                         ' Complete SQL command statement.

            ' Prepare the basic SQL command 'SELECT' statement.
            '
            strSQLCommand = "SELECT [SecurityLevelID], [SecurityLevelDescription], " & _
                  "[SecurityLevelActive] " & _
                  "FROM [SecurityLevel]"

            ' Add any additional conditions to the SQL command and provide their associated parameters
            ' to the SQL command.
            '
            For Each aParam As SqlParameter In aspParams

                ' Check the parameter to make sure it begins with "@".
                '
                If Not (aParam.ParameterName.StartsWith("@")) Then
                    ' This is wrapped by the outer handler, just as in GetRecord.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                  aParam.ParameterName)
                End If

                ' Add the parameter name to the Condition list.
                '
                aslstConditions.Add("[" & aParam.ParameterName.Trim(New Char() {"@"c}) & _
                  "] = " & aParam.ParameterName)

            Next

            ' Assemble the complete WHERE clause and add it to the current SQL command.
            '
            If (aslstConditions.Count > 0) Then

                ' Assemble the complete WHERE clause.
                '
                strWhereClause = " WHERE " & Join(aslstConditions.ToArray, " AND ")

                ' Add the Where clause to the SQL command.
                '
                strSQLCommand &= strWhereClause

            End If

            ' If a SQL command is provided, use it when querying the database.
            '
            Using sqlCommand As New SqlCommand(strSQLCommand, scConnection, stTransaction)

                sqlCommand.CommandTimeout = 15

                ' Add any parameters there are in this command.
                '
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    Using dtSecurityLevel As New clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel()
                        sqlDataAdapter.Fill(dtSecurityLevel)
                        ' Zero matching rows leaves drSecurityLevel as Nothing.
                        If (dtSecurityLevel.Rows.Count > 0) Then
                            drSecurityLevel = dtSecurityLevel.Rows(0)
                        End If
                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataRow: Error retrieving data from table """ & _
                                          "SecurityLevel" & """: " & ex.Message, ex)

        End Try

        ' If a row is found, return it.  Otherwise, return Nothing.
        '
        Return drSecurityLevel

    End Function

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a populated <see cref="clsRalbetoDtSecurityLevel">clsRalbetoDtSecurityLevel</see> 
    ''' <see cref="clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel">clsRalbetoDrSecurityLevel</see>
    ''' or Nothing if no matching row is found.
    ''' </summary>
    ''' <param name="scConnection">Required.  The <see cref="SqlConnection">SqlConnection</see> used 
    '''     to connect to the current database.</param>
    ''' <param name="Transaction">Options <see cref="SqlTransaction">SqlTransaction</see> through
    '''     which the Transaction is implemented.  If 'Transaction' is Nothing, then 
    ''' no Transaction is used..</param>
    ''' <param name="aspParams">Optional additional parameters used in the WHERE clause.</param>
    ''' ---------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) _
    As clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel

        ' This works like GetDataRow with parameters, but string values use LIKE. A pattern
        ' such as "%" can match many rows, and only the first is returned.
        Dim drSecurityLevel As clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel = Nothing

        Try

            Dim aslstConditions As New List(Of String)          ' List of conditions used to form the WHERE clause based on the parameters.
            Dim strWhereClause As String                        ' Complete WHERE clause.
            Dim strSQLCommand As String                         ' Complete SQL command statement.

            ' Prepare the basic SQL command 'SELECT' statement.
            '
            strSQLCommand = "SELECT [SecurityLevelID], [SecurityLevelDescription], " & _
                  "[SecurityLevelActive] " & _
                  "FROM [SecurityLevel]"

            ' Add any additional conditions to the SQL command and provide their associated parameters
            ' to the SQL command.
            '
            For Each aParam As SqlParameter In aspParams

                ' Check the parameter to make sure it begins with "@".
                '
                If Not (aParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                  aParam.ParameterName)
                End If

                ' Add the parameter name to the Condition list, checking to see if the parameter is 
                ' a String for a LIKE statement or another instance (number, date, boolean) for an 
                ' exact match.
                '
                If TypeOf aParam.Value Is String Then
                    ' The caller supplies the wildcards. Without them, LIKE compares the whole
                    ' value.
                    aslstConditions.Add("[" & aParam.ParameterName.Trim(New Char() {"@"c}) & _
                      "] LIKE " & aParam.ParameterName)
                Else
                    ' Numbers, dates, booleans and DBNull.Value take this exact branch.
                    aslstConditions.Add("[" & aParam.ParameterName.Trim(New Char() {"@"c}) & _
                      "] = " & aParam.ParameterName)
                End If

            Next

            ' Assemble the complete WHERE clause and add it to the current SQL command.
            '
            If (aslstConditions.Count > 0) Then

                ' Assemble the complete WHERE clause.
                '
                strWhereClause = " WHERE " & Join(aslstConditions.ToArray, " AND ")

                ' Add the Where clause to the SQL command.
                '
                strSQLCommand &= strWhereClause

            End If

            ' If a SQL command is provided, use it when querying the database.
            '
            Using sqlCommand As New SqlCommand(strSQLCommand, scConnection, stTransaction)

                sqlCommand.CommandTimeout = 15

                ' Add any parameters there are in this command.
                '
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    Using dtSecurityLevel As New clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel()
                        sqlDataAdapter.Fill(dtSecurityLevel)
                        If (dtSecurityLevel.Rows.Count > 0) Then
                            drSecurityLevel = dtSecurityLevel.Rows(0)
                        End If
                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The message prefix reads GetDataRow, not GetDataRowLike.
            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataRow: Error retrieving data from table """ & _
                                          "SecurityLevel" & """: " & ex.Message, ex)

        End Try

        ' If a row is found, return it.  Otherwise, return Nothing.
        '
        Return drSecurityLevel

    End Function


    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a populated <see cref="clsRalbetoDtSecurityLevel">clsRalbetoDtSecurityLevel</see> 
    ''' <see cref="clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel">clsRalbetoDrSecurityLevel</see>
    ''' for the row for the table's primary key or Nothing if no data is found.
    ''' </summary>
    ''' <param name="scConnection">Required.  The <see cref="SqlConnection">SqlConnection</see> used 
    '''     to connect to the current database.</param>
    ''' <param name="Transaction">Options<see cref="SqlTransaction">SqlTransaction</see> through
'''     which the Transaction is implemented.  If 'Transaction' is Nothing, then 
    ''' no Transaction is used..</param>
    ''' ---------------------------------------------------------------------------
Friend Shared Function GetDataRow( _
ByVal scConnection As SqlConnection, _
ByVal stTransaction As SqlTransaction, _
intSecurityLevelID as Integer _
) As clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel

        ' This looks up the row by ID within stTransaction. Either the row is returned or
        ' Nothing.
        Dim drSecurityLevel As clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel = Nothing

        Try

            Dim strSelect As String = "" & _
              "SELECT [SecurityLevelID], [SecurityLevelDescription], " & _
              "[SecurityLevelActive] " & _
              "FROM [SecurityLevel] WHERE [SecurityLevelID] = @SecurityLevelID"

            ' The command runs inside stTransaction, so rows written earlier in the same
            ' transaction are visible to this read.
            Using sqlCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                sqlCommand.CommandTimeout = 15

                ' Add any parameter for the WHERE clause.
                '
                sqlCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    Using dtSecurityLevel As New clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel()
                        sqlDataAdapter.Fill(dtSecurityLevel)
                        If (dtSecurityLevel.Rows.Count > 0) Then
                            drSecurityLevel = dtSecurityLevel.Rows(0)
                        End If
                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataRow: Error retrieving data from table """ & _
              "SecurityLevel" & """: " & ex.Message, ex)

        End Try

        ' If a row is found, return it.  Otherwise, return Nothing.
        '
        Return drSecurityLevel

    End Function

#End Region

#Region " DataTable Accessors "

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a populated and filled <see cref="clsRalbetoDtSecurityLevel">clsRalbetoDtSecurityLevel</see>.
    ''' </summary>
    ''' <param name="scConnection">Required.  The <see cref="SqlConnection">SqlConnection</see> used 
    '''     to connect to the current database.</param>
    ''' <param name="Transaction">Options<see cref="SqlTransaction">SqlTransaction</see> through
    '''     which the Transaction is implemented.  If 'Transaction' is Nothing, then 
    ''' no Transaction is used..</param>
    ''' <remarks>No WHERE clause or ORDER BY clause is used.</remarks>
    ''' ---------------------------------------------------------------------------
Friend Shared Function GetDataTable( _
ByVal scConnection As SqlConnection, _
ByVal stTransaction As SqlTransaction _
) As clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel

        ' This returns every row of the table, in no fixed order.
        Try

            Dim strSelect As String = "" & _
              "SELECT [SecurityLevelID], [SecurityLevelDescription], " & _
              "[SecurityLevelActive] " & _
              "FROM [SecurityLevel]"

            Using sqlCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                sqlCommand.CommandTimeout = 15

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' The table is not inside a Using block because it is returned. The caller
                    ' owns it and is responsible for disposing it.
                    Dim dtSecurityLevel As New clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel()
                    sqlDataAdapter.Fill(dtSecurityLevel)
                    Return dtSecurityLevel

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table """ & _
              "SecurityLevel" & """: " & ex.Message, ex)

        End Try

    End Function

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a populated and filled <see cref="clsRalbetoDtSecurityLevel">clsRalbetoDtSecurityLevel</see>.
    ''' </summary>
    ''' <param name="strOrderBy">"ORDER BY" column name(s) separated by 
'''     commas.</param>
    ''' <param name="scConnection">Required.  The <see cref="SqlConnection">SqlConnection</see> used 
    '''     to connect to the current database.</param>
    ''' <param name="Transaction">Options<see cref="SqlTransaction">SqlTransaction</see> through
    '''     which the Transaction is implemented.  If 'Transaction' is Nothing, then 
    ''' no Transaction is used..</param>
    ''' <remarks>No WHERE clause is used.</remarks>
    ''' ---------------------------------------------------------------------------
Friend Shared Function GetDataTableSort( _
ByVal strOrderBy As String, _
ByVal scConnection As SqlConnection, _
ByVal stTransaction As SqlTransaction _
) As clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel

        Try

            ' The trailing space after [SecurityLevel] keeps ORDER BY from joining the table
            ' name. The list is validated before the command is created.
            Dim strSelect As String = "" & _
              "SELECT [SecurityLevelID], [SecurityLevelDescription], " & _
              "[SecurityLevelActive] " & _
              "FROM [SecurityLevel] " & _
              "ORDER BY " & ValidateOrderBy(strOrderBy)

            Using sqlCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                sqlCommand.CommandTimeout = 15

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    Dim dtSecurityLevel As New clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel()
                    sqlDataAdapter.Fill(dtSecurityLevel)
                    Return dtSecurityLevel

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table """ & _
              "SecurityLevel" & """: " & ex.Message, ex)

        End Try

    End Function

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a populated and filled <see cref="clsRalbetoDtSecurityLevel">clsRalbetoDtSecurityLevel</see>.
    ''' </summary>
    ''' <param name="scConnection">Required.  The <see cref="SqlConnection">SqlConnection</see> used 
    '''     to connect to the current database.</param>
    ''' <param name="Transaction">Options<see cref="SqlTransaction">SqlTransaction</see> through
    '''     which the Transaction is implemented.  If 'Transaction' is Nothing, then 
    ''' no Transaction is used..</param>
    ''' <param name="aspParams">Optional additional parameters used in the WHERE clause.</param>
    ''' <remarks>This version accepts parameters for the WHERE clause and no ORDER BY clause.</remarks>
    ''' ---------------------------------------------------------------------------
    Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) _
    As clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel

        ' Exact-match conditions are joined with AND, and there is no sort. With no
        ' parameters, every row is returned.
        Try

            Dim aslstConditions As New List(Of String)          ' List of conditions used to form the WHERE clause based on the parameters.
            Dim strWhereClause As String                        ' Complete WHERE clause.
            Dim strSQLCommand As String                         ' Complete SQL command statement.

            ' Prepare the basic SQL command 'SELECT' statement.
            '
            strSQLCommand = "SELECT [SecurityLevelID], [SecurityLevelDescription], " & _
                  "[SecurityLevelActive] " & _
                  "FROM [SecurityLevel]"

            ' Add any additional conditions to the SQL command and provide their associated parameters
            ' to the SQL command.
            '
            For Each aParam As SqlParameter In aspParams

                ' Check the parameter to make sure it begins with "@".
                '
                If Not (aParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                  aParam.ParameterName)
                End If

                ' Add the parameter name to the Condition list.
                '
                aslstConditions.Add("[" & aParam.ParameterName.Trim(New Char() {"@"c}) & _
                  "] = " & aParam.ParameterName)

            Next

            ' Assemble the complete WHERE clause and add it to the current SQL command.
            '
            If (aslstConditions.Count > 0) Then

                ' Assemble the complete WHERE clause.
                '
                strWhereClause = " WHERE " & Join(aslstConditions.ToArray, " AND ")

                ' Add the Where clause to the SQL command.
                '
                strSQLCommand &= strWhereClause

            End If

            ' If a SQL command is provided, use it when querying the database.
            '
            Using sqlCommand As New SqlCommand(strSQLCommand, scConnection, stTransaction)

                sqlCommand.CommandTimeout = 15

                ' Add any parameters there are in this command.
                '
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    Dim dtSecurityLevel As New clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel()
                    sqlDataAdapter.Fill(dtSecurityLevel)
                    Return dtSecurityLevel

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table """ & _
                                          "SecurityLevel" & """: " & ex.Message, ex)

        End Try

    End Function

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a populated and filled <see cref="clsRalbetoDtSecurityLevel">clsRalbetoDtSecurityLevel</see>.
    ''' </summary>
    ''' <param name="strOrderBy">"ORDER BY" column name(s) separated by 
    '''     commas.</param>
    ''' <param name="scConnection">Required.  The <see cref="SqlConnection">SqlConnection</see> used 
    '''     to connect to the current database.</param>
    ''' <param name="Transaction">Options<see cref="SqlTransaction">SqlTransaction</see> through
    '''     which the Transaction is implemented.  If 'Transaction' is Nothing, then 
    ''' no Transaction is used..</param>
    ''' <param name="aspParams">Optional additional parameters used in the WHERE clause.</param>
    ''' <remarks>This version accepts parameters for the WHERE clause and for the 
    ''' ORDER BY clause</remarks>
    ''' ---------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter) _
As clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel

        ' The WHERE clause is built first and ORDER BY is appended after it, because SQL
        ' requires that order. An invalid parameter name is therefore reported before an
        ' invalid ORDER BY list.
        Try

            Dim aslstConditions As New List(Of String)          ' List of conditions used to form the WHERE clause based on the parameters.
            Dim strWhereClause As String                        ' Complete WHERE clause.
            Dim strSQLCommand As String                         ' Complete SQL command statement.

            ' Prepare the basic SQL command 'SELECT' statement.
            '
            strSQLCommand = "SELECT [SecurityLevelID], [SecurityLevelDescription], " & _
                  "[SecurityLevelActive] " & _
                  "FROM [SecurityLevel]"

            ' Add any additional conditions to the SQL command and provide their associated parameters
            ' to the SQL command.
            '
            For Each aParam As SqlParameter In aspParams

                ' Check the parameter to make sure it begins with "@".
                '
                If Not (aParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                  aParam.ParameterName)
                End If

                ' Add the parameter name to the Condition list.
                '
                aslstConditions.Add("[" & aParam.ParameterName.Trim(New Char() {"@"c}) & _
                  "] = " & aParam.ParameterName)

            Next

            ' Assemble the complete WHERE clause and add it to the current SQL command.
            '
            If (aslstConditions.Count > 0) Then

                ' Assemble the complete WHERE clause.
                '
                strWhereClause = " WHERE " & Join(aslstConditions.ToArray, " AND ")

                ' Add the Where clause to the SQL command.
                '
                strSQLCommand &= strWhereClause

            End If

            ' Add the ORDER BY column list to the SQL command.
            '
            strSQLCommand &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' If a SQL command is provided, use it when querying the database.
            '
            Using sqlCommand As New SqlCommand(strSQLCommand, scConnection, stTransaction)

                ' The same rules for timeout, parameter ownership and transactions apply as in
                ' the other overloads.
                sqlCommand.CommandTimeout = 15

                ' Add any parameters there are in this command.
                '
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    Dim dtSecurityLevel As New clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel()
                    sqlDataAdapter.Fill(dtSecurityLevel)
                    Return dtSecurityLevel

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table """ & _
                                          "SecurityLevel" & """: " & ex.Message, ex)

        End Try

    End Function

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a populated and filled <see cref="clsRalbetoDtSecurityLevel">clsRalbetoDtSecurityLevel</see>.
    ''' </summary>
    ''' <param name="scConnection">Required.  The <see cref="SqlConnection">SqlConnection</see> used 
    '''     to connect to the current database.</param>
    ''' <param name="Transaction">Options<see cref="SqlTransaction">SqlTransaction</see> through
    '''     which the Transaction is implemented.  If 'Transaction' is Nothing, then 
    ''' no Transaction is used..</param>
    ''' <param name="aspParams">Optional additional parameters used in the WHERE clause.</param>
    ''' <remarks>This version accepts parameters for the WHERE clause and no ORDER BY clause</remarks>
    ''' ---------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter) _
    As clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel

        ' String values use LIKE and all others are matched exactly. The conditions are ANDed,
        ' and there is no sort.
        Try

            Dim aslstConditions As New List(Of String)          ' List of conditions used to form the WHERE clause based on the parameters.
            Dim strWhereClause As String                        ' Complete WHERE clause.
            Dim strSQLCommand As String                         ' Complete SQL command statement.

            ' Prepare the basic SQL command 'SELECT' statement.
            '
            strSQLCommand = "SELECT [SecurityLevelID], [SecurityLevelDescription], " & _
                  "[SecurityLevelActive] " & _
                  "FROM [SecurityLevel]"

            ' Add any additional conditions to the SQL command and provide their associated parameters
            ' to the SQL command.
            '
            For Each aParam As SqlParameter In aspParams

                ' Check the parameter to make sure it begins with "@".
                '
                If Not (aParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                  aParam.ParameterName)
                End If

                ' Add the parameter name to the Condition list, checking to see if the parameter is 
                ' a String for a LIKE statement or another instance (number, date, boolean) for an 
                ' exact match.
                '
                If TypeOf aParam.Value Is String Then
                    ' For example, "@SecurityLevelDescription" = "%Admin%" matches any
                    ' description that contains Admin.
                    aslstConditions.Add("[" & aParam.ParameterName.Trim(New Char() {"@"c}) & _
                      "] LIKE " & aParam.ParameterName)
                Else
                    ' DBNull.Value lands here and selects no rows under ANSI_NULLS ON.
                    aslstConditions.Add("[" & aParam.ParameterName.Trim(New Char() {"@"c}) & _
                      "] = " & aParam.ParameterName)
                End If

            Next

            ' Assemble the complete WHERE clause and add it to the current SQL command.
            '
            If (aslstConditions.Count > 0) Then

                ' Assemble the complete WHERE clause.
                '
                strWhereClause = " WHERE " & Join(aslstConditions.ToArray, " AND ")

                ' Add the Where clause to the SQL command.
                '
                strSQLCommand &= strWhereClause

            End If

            ' If a SQL command is provided, use it when querying the database.
            '
            Using sqlCommand As New SqlCommand(strSQLCommand, scConnection, stTransaction)

                sqlCommand.CommandTimeout = 15

                ' Add any parameters there are in this command.
                '
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    Dim dtSecurityLevel As New clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel()
                    sqlDataAdapter.Fill(dtSecurityLevel)
                    Return dtSecurityLevel

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table """ & _
                                          "SecurityLevel" & """: " & ex.Message, ex)

        End Try

    End Function

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a populated and filled <see cref="clsRalbetoDtSecurityLevel">clsRalbetoDtSecurityLevel</see>.
    ''' </summary>
    ''' <param name="strOrderBy">"ORDER BY" column name(s) separated by 
    '''     commas.</param>
    ''' <param name="scConnection">Required.  The <see cref="SqlConnection">SqlConnection</see> used 
    '''     to connect to the current database.</param>
    ''' <param name="Transaction">Options<see cref="SqlTransaction">SqlTransaction</see> through
    '''     which the Transaction is implemented.  If 'Transaction' is Nothing, then 
    ''' no Transaction is used..</param>
    ''' <param name="aspParams">Optional additional parameters used in the WHERE clause.</param>
    ''' <remarks>This version accepts parameters for the WHERE clause.  String values
    ''' are matched with LIKE, all other values exactly.</remarks>
    ''' ---------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort( _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter) _
As clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel

        ' This combines the LIKE conditions with a validated ORDER BY that is appended after
        ' the WHERE clause.
        Try

            Dim aslstConditions As New List(Of String)          ' List of conditions used to form the WHERE clause based on the parameters.
            Dim strWhereClause As String                        ' Complete WHERE clause.
            Dim strSQLCommand As String                         ' Complete SQL command statement.

            ' Prepare the basic SQL command 'SELECT' statement.
            '
            strSQLCommand = "SELECT [SecurityLevelID], [SecurityLevelDescription], " & _
                  "[SecurityLevelActive] " & _
                  "FROM [SecurityLevel]"

            ' Add any additional conditions to the SQL command and provide their associated parameters
            ' to the SQL command.
            '
            For Each aParam As SqlParameter In aspParams

                ' Check the parameter to make sure it begins with "@".
                '
                If Not (aParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                  aParam.ParameterName)
                End If

                ' Add the parameter name to the Condition list, checking to see if the parameter is 
                ' a String for a LIKE statement or another instance (number, date, boolean) for an 
                ' exact match.
                '
                If TypeOf aParam.Value Is String Then
                    ' Wildcards come from the caller's value; this code adds none.
                    aslstConditions.Add("[" & aParam.ParameterName.Trim(New Char() {"@"c}) & _
                      "] LIKE " & aParam.ParameterName)
                Else
                    aslstConditions.Add("[" & aParam.ParameterName.Trim(New Char() {"@"c}) & _
                      "] = " & aParam.ParameterName)
                End If

            Next

            ' Assemble the complete WHERE clause and add it to the current SQL command.
            '
            If (aslstConditions.Count > 0) Then

                ' Assemble the complete WHERE clause.
                '
                strWhereClause = " WHERE " & Join(aslstConditions.ToArray, " AND ")

                ' Add the Where clause to the SQL command.
                '
                strSQLCommand &= strWhereClause

            End If

            ' Add the ORDER BY column list to the SQL command.
            '
            strSQLCommand &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' If a SQL command is provided, use it when querying the database.
            '
            Using sqlCommand As New SqlCommand(strSQLCommand, scConnection, stTransaction)

                sqlCommand.CommandTimeout = 15

                ' Add any parameters there are in this command.
                '
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    Dim dtSecurityLevel As New clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel()
                    sqlDataAdapter.Fill(dtSecurityLevel)
                    Return dtSecurityLevel

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table """ & _
                                          "SecurityLevel" & """: " & ex.Message, ex)

        End Try

    End Function

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Returns a populated and filled <see cref="clsRalbetoDtSecurityLevel">clsRalbetoDtSecurityLevel</see>
    ''' for the table's primary key.
    ''' </summary>
    ''' <param name="scConnection">Required.  The <see cref="SqlConnection">SqlConnection</see> used 
    '''     to connect to the current database.</param>
    ''' <param name="Transaction">Options<see cref="SqlTransaction">SqlTransaction</see> through
'''     which the Transaction is implemented.  If 'Transaction' is Nothing, then 
    ''' no Transaction is used..</param>
    ''' <remarks>
''' 	This function always return at most one row because the primary key is
''' 	specified.</remarks>
    ''' ---------------------------------------------------------------------------
Friend Shared Function GetDataTable( _
ByVal scConnection As SqlConnection, _
ByVal stTransaction As SqlTransaction, _
intSecurityLevelID as Integer _
) As clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel

        ' This reads the row by ID within stTransaction and returns an empty table when there
        ' is no such ID. The table is owned by the caller.
        Try

            Dim strSelect As String = "" & _
              "SELECT [SecurityLevelID], [SecurityLevelDescription], " & _
              "[SecurityLevelActive] " & _
              "FROM [SecurityLevel] WHERE [SecurityLevelID] = @SecurityLevelID"

            Using sqlCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                sqlCommand.CommandTimeout = 15

                ' Add any parameter for the WHERE clause.
                '
                sqlCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    Dim dtSecurityLevel As New clsRalbetoDbSecurityLevel.clsRalbetoDtSecurityLevel()
                    ' Fill opens and closes a closed connection, but a transaction needs the
                    ' connection to be open already, so when stTransaction is set the
                    ' connection stays open.
                    sqlDataAdapter.Fill(dtSecurityLevel)
                    Return dtSecurityLevel

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevel.GetDataTable: Error retrieving data from table """ & _
              "SecurityLevel" & """: " & ex.Message, ex)

        End Try

    End Function

#End Region

#End Region

End Class
