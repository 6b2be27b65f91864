Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsRalbetoDbCypher

    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Allow only column names, brackets, commas and sort directions in an ORDER BY clause
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Only column names, each with an optional ASC or DESC, pass this pattern.
            ' "[CyhperType] DESC" passes, while any text containing ';', a quote, '-' or '(' is
            ' rejected before it reaches the command text.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' Nothing and an empty string skip the test and leave the rows unsorted.
        Return OrderByTerm(strOrderBy)
    End Function

    ''' <summary>
    ''' Fills a new data set with Cypher rows filtered by the given parameters, using LIKE for
    ''' String values and "=" for all others. The parameter name without its '@' is spliced in as
    ''' the column name, so it must name a column of Cypher. No transaction is set on the command,
    ''' so it fails on a connection with a pending local transaction. Fill opens a closed connection
    ''' and closes it again, and leaves an open one open.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCypher
        Dim dsDataSet As clsRalbetoDsCypher

        ' Purpose:	Retrieves data from table Cypher into a DataSet.
        ' To use:	Call this method to obtain a DataSet filled with data retrieved from
        '               table "Cypher".
        ' Comments:	This method accepts a number of parameters.

        Try
            Dim strSQLCommand As String
            Dim lstConditions As New List(Of String)

            ' Create the SQL command
            strSQLCommand = "SELECT [CyhperType] FROM [Cypher]"

            ' Add the WHERE clause for each parameter
            For Each parSqlParameter As SqlParameter In aspParams
                ' make sure parameter name starts with an @
                If parSqlParameter.ParameterName.StartsWith("@") = False Then
                    ' This throw sits inside the Try, so the general Catch below wraps it again
                    ' and callers see it nested in a second ApplicationException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parSqlParameter.ParameterName)
                End If
                ' add condition
                If TypeOf parSqlParameter.Value Is String Then
                    ' A String value turns the condition into LIKE, so '%' and '_' inside the
                    ' value act as wildcards. For example, @CyhperType = "A%" matches every type
                    ' that starts with A.
                    lstConditions.Add("[" & parSqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parSqlParameter.ParameterName)
                Else
                    ' Any value that is not a String, including Nothing and DBNull, is compared
                    ' with "=". With ANSI_NULLS on, a DBNull value here matches no row.
                    lstConditions.Add("[" & parSqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parSqlParameter.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so every parameter must match. With no parameters no
            ' WHERE is added and every row is returned. A parameter "@CyhperType" with a String
            ' value becomes "[CyhperType] LIKE @CyhperType".
            If lstConditions.Count > 0 Then strSQLCommand &= " WHERE " & Join(lstConditions.ToArray(), " AND ")

            ' Created command
            Using cmdSelect As New SqlCommand(strSQLCommand, scConnection)
                ' The command gives up after 15 seconds, and the timeout reaches the caller as the
                ' wrapped ApplicationException below.
                cmdSelect.CommandTimeout = 15
                ' A SqlParameter can belong to only one command's collection, and the command
                ' keeps it after disposal. The same instances therefore cannot be passed to a
                ' later call.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create a data adapter
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a DataSet
                    dsDataSet = New clsRalbetoDsCypher

                    ' Execute the SQL command and fill the DataSet
                    daAdapter.Fill(dsDataSet, "Cypher")
                End Using

            End Using


        Catch exThread As System.Threading.ThreadAbortException
            ' This clause must stay ahead of the general Catch so an abort passes through
            ' unwrapped. Placed after it, the abort would be wrapped like any other failure.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended to this
            ' text.
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
        End Try

        ' Return the result
        Return dsDataSet
    End Function

    ''' <summary>
    ''' Same filtering as GetDataSetLike, followed by ORDER BY strOrderBy. A rejected sort clause
    ''' throws inside the Try and arrives wrapped like any other failure.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCypher
        Dim dsDataSet As clsRalbetoDsCypher

        ' Purpose:	Retrieves data from table Cypher into a DataSet.
        ' To use:	Call this method to obtain a DataSet filled with data retrieved from
        '               table "Cypher".
        ' Comments:	This method accepts a number of parameters.

        Try
            Dim strSQLCommand As String
            Dim lstConditions As New List(Of String)

            ' Create the SQL command
            strSQLCommand = "SELECT [CyhperType] FROM [Cypher]"

            ' Add the WHERE clause for each parameter
            For Each parSqlParameter As SqlParameter In aspParams
                ' make sure parameter name starts with an @
                If parSqlParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parSqlParameter.ParameterName)
                End If
                ' add condition
                If TypeOf parSqlParameter.Value Is String Then
                    lstConditions.Add("[" & parSqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parSqlParameter.ParameterName)
                Else
                    lstConditions.Add("[" & parSqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parSqlParameter.ParameterName)
                End If
            Next
            ' The ORDER BY below must be appended after this WHERE clause, because the reverse
            ' order is not valid SQL.
            If lstConditions.Count > 0 Then strSQLCommand &= " WHERE " & Join(lstConditions.ToArray(), " AND ")

            ' Add an ORDER BY clause
            strSQLCommand &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Created command
            Using cmdSelect As New SqlCommand(strSQLCommand, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create a data adapter
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a DataSet
                    dsDataSet = New clsRalbetoDsCypher

                    ' Execute the SQL command and fill the DataSet
                    daAdapter.Fill(dsDataSet, "Cypher")
                End Using

            End Using


        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
        End Try

        ' Return the result
        Return dsDataSet
    End Function

    ''' <summary>
    ''' Exact-match lookup on CyhperType. It returns a data set that is empty when no row matches,
    ''' and never Nothing on success.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal strCyhperType As String) As clsRalbetoDsCypher
        Dim dsDataSet As clsRalbetoDsCypher

        ' Purpose:	Retrieves data from table Cypher into a DataSet.
        ' To use:	Call this method to obtain a DataSet filled with data retrieved from
        '               table "Cypher".
        ' Comments:	This method accepts a number of parameters.

        Try
            Dim strSQLCommand As String

            ' Create the SQL command
            strSQLCommand = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType"

            ' Created command
            Using cmdSelect As New SqlCommand(strSQLCommand, scConnection)
                cmdSelect.CommandTimeout = 15
                ' AddWithValue sends the string as NVarChar. A Nothing value is not sent as NULL,
                ' so the command fails with a missing-parameter error that arrives wrapped below.
                cmdSelect.Parameters.AddWithValue("@CyhperType", strCyhperType)

                ' Create a data adapter
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a DataSet
                    dsDataSet = New clsRalbetoDsCypher

                    ' Execute the SQL command and fill the DataSet
                    daAdapter.Fill(dsDataSet, "Cypher")
                End Using

            End Using


        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
        End Try

        ' Return the result
        Return dsDataSet
    End Function


    ''' <summary>
    ''' strOrderBy goes through CheckOrderBy while the text is being built, so a bad clause throws
    ''' inside the Try and is wrapped.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strCyhperType As String) As clsRalbetoDsCypher
        Dim dsDataSet As clsRalbetoDsCypher

        ' Purpose:	Retrieves data from table Cypher into a DataSet.
        ' To use:	Call this method to obtain a DataSet filled with data retrieved from
        '               table "Cypher".
        ' Comments:	This method accepts a number of parameters.

        Try
            Dim strSQLCommand As String

            ' Create the SQL command
            strSQLCommand = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType ORDER BY " & CheckOrderBy(strOrderBy)


            ' Created command
            Using cmdSelect As New SqlCommand(strSQLCommand, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@CyhperType", strCyhperType)

                ' Create a data adapter
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a DataSet
                    dsDataSet = New clsRalbetoDsCypher

                    ' Execute the SQL command and fill the DataSet
                    daAdapter.Fill(dsDataSet, "Cypher")
                End Using

            End Using


        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataSet: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
        End Try

        ' Return the result
        Return dsDataSet
    End Function


    ''' <summary>
    ''' Same query and result as GetDataSet(String); only the text of the error differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal strCyhperType As String) As clsRalbetoDsCypher
        Dim dsDataSet As clsRalbetoDsCypher

        ' Purpose:	Retrieves data from table Cypher into a DataSet.
        ' To use:	Call this method to obtain a DataSet filled with data retrieved from
        '               table "Cypher".
        ' Comments:	This method accepts a number of parameters.

        Try
            Dim strSQLCommand As String

            ' Create the SQL command
            strSQLCommand = "SELECT [CyhperType] FROM [Cypher] WHERE [CyhperType] = @CyhperType"

            ' Created command
            Using cmdSelect As New SqlCommand(strSQLCommand, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@CyhperType", strCyhperType)

                ' Create a data adapter
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a DataSet
                    dsDataSet = New clsRalbetoDsCypher

                    ' Execute the SQL command and fill the DataSet
                    daAdapter.Fill(dsDataSet, "Cypher")
                End Using

            End Using


        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetRecord: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
        End Try

        ' Return the result
        Return dsDataSet
    End Function


    ''' <summary>
    ''' Like GetDataSetLike, but every condition uses "=", so String values match exactly and '%'
    ''' has no wildcard meaning.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCypher
        Dim dsDataSet As clsRalbetoDsCypher

        ' Purpose:	Retrieves data from table Cypher into a DataSet.
        ' To use:	Call this method to obtain a DataSet filled with data retrieved from
        '               table "Cypher".
        ' Comments:	This method accepts a number of parameters.

        Try
            Dim strSQLCommand As String
            Dim lstConditions As New List(Of String)

            ' Create the SQL command
            strSQLCommand = "SELECT [CyhperType] FROM [Cypher]"

            ' Add the WHERE clause for each parameter
            For Each parSqlParameter As SqlParameter In aspParams
                ' make sure parameter name starts with an @
                If parSqlParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parSqlParameter.ParameterName)
                End If
                ' add condition
                lstConditions.Add("[" & parSqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parSqlParameter.ParameterName)
            Next
            If lstConditions.Count > 0 Then strSQLCommand &= " WHERE " & Join(lstConditions.ToArray(), " AND ")

            ' Created command
            Using cmdSelect As New SqlCommand(strSQLCommand, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create a data adapter
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a DataSet
                    dsDataSet = New clsRalbetoDsCypher

                    ' Execute the SQL command and fill the DataSet
                    daAdapter.Fill(dsDataSet, "Cypher")
                End Using

            End Using


        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetRecord: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
        End Try

        ' Return the result
        Return dsDataSet
    End Function

    ''' <summary>
    ''' Same filtering and result as GetDataSetLike; only the text of the error differs.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCypher
        Dim dsDataSet As clsRalbetoDsCypher

        ' Purpose:	Retrieves data from table Cypher into a DataSet.
        ' To use:	Call this method to obtain a DataSet filled with data retrieved from
        '               table "Cypher".
        ' Comments:	This method accepts a number of parameters.

        Try
            Dim strSQLCommand As String
            Dim lstConditions As New List(Of String)

            ' Create the SQL command
            strSQLCommand = "SELECT [CyhperType] FROM [Cypher]"

            ' Add the WHERE clause for each parameter
            For Each parSqlParameter As SqlParameter In aspParams
                ' make sure parameter name starts with an @
                If parSqlParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parSqlParameter.ParameterName)
                End If
                ' add condition
                If TypeOf parSqlParameter.Value Is String Then
                    lstConditions.Add("[" & parSqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parSqlParameter.ParameterName)
                Else
                    lstConditions.Add("[" & parSqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parSqlParameter.ParameterName)
                End If
            Next
            If lstConditions.Count > 0 Then strSQLCommand &= " WHERE " & Join(lstConditions.ToArray(), " AND ")

            ' Created command
            Using cmdSelect As New SqlCommand(strSQLCommand, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create a data adapter
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Create a DataSet
                    dsDataSet = New clsRalbetoDsCypher
                    ' Execute the SQL command and fill the DataSet
                    daAdapter.Fill(dsDataSet, "Cypher")
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetRecord: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
        End Try

        ' Return the result
        Return dsDataSet
    End Function

#Region " GET DATAROW METHODS "

    ''' <summary>
    ''' Reads every row and keeps only the first. With no ORDER BY, the row that comes first is not
    ''' fixed. Returns Nothing when the table is empty. stTransaction may be Nothing when no
    ''' transaction is pending on scConnection; otherwise it must be that connection's transaction.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDrCypher

        ' Purpose:	Retrieves data from table Cypher into a DataTable.
        ' To use:	Call this method to obtain a DataTable filled with data retrieved from
        '               table "Cypher".
        ' Comments:	This method retrieves the first Cypher record in the table.

        Dim drCypher As clsRalbetoDrCypher = Nothing
        Dim strSQLCommand As String


        Try
            ' Build the SQL command
            strSQLCommand = "SELECT [CyhperType] " & _
                            "FROM [Cypher]"

            ' Create SQL command
            Using cmdSelect As New SqlCommand(strSQLCommand, scConnection, stTransaction)
                ' The transaction passed to the constructor enlists the read in the caller's work,
                ' so it sees that transaction's uncommitted changes.
                cmdSelect.CommandTimeout = 15

                ' Create a data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' Create a DataTable
                    Using dtCypher As New clsRalbetoDtCypher

                        ' Execute the SQL command and fill the DataTable
                        daAdapter.Fill(dtCypher)

                        ' Did any record got returned?
                        If dtCypher.Rows.Count > 0 Then
                            ' Only Rows(0) is kept; any further rows were read from the server and
                            ' are dropped with the table.
                            drCypher = CType(dtCypher.Rows(0), clsRalbetoDrCypher)
                        End If

                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataRow: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
        End Try

        ' Return result
        Return drCypher
    End Function

    ''' <summary>
    ''' Exact-match filter with "=" for every parameter. Returns the first matching row, or Nothing
    ''' when none match. With no parameters it behaves like the overload without them.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCypher
        Dim drCypher As clsRalbetoDrCypher = Nothing

        ' Purpose:	Retrieves data from table Cypher into a DataTable.
        ' To use:	Call this method to obtain a DataTable filled with data retrieved from table "Cypher".
        ' Comments:	This method retrieves the first matching Cypher record in the table.

        Try
            Dim strSQLCommand As String
            Dim lstConditions As New List(Of String)

            ' Build the SQL command
            strSQLCommand = "SELECT [CyhperType] " & _
                                  "FROM [Cypher]"

            ' Add the WHERE clause for each parameter
            For Each parSqlParameter As SqlParameter In aspParams
                ' make sure parameter name starts with an @
                If parSqlParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parSqlParameter.ParameterName)
                End If
                ' add condition
                lstConditions.Add("[" & parSqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parSqlParameter.ParameterName)
            Next
            ' Conditions are joined with AND; an empty parameter list leaves the query unfiltered.
            If lstConditions.Count > 0 Then strSQLCommand &= " WHERE " & Join(lstConditions.ToArray(), " AND ")

            ' Create SQL command
            Using cmdSelect As New SqlCommand(strSQLCommand, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create a data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' Create a DataTable
                    Using dtCypher As New clsRalbetoDtCypher

                        ' Execute the SQL command and fill the DataTable
                        daAdapter.Fill(dtCypher)

                        ' Did any record got returned?
                        If dtCypher.Rows.Count > 0 Then
                            drCypher = CType(dtCypher.Rows(0), clsRalbetoDrCypher)
                        End If

                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataRow: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
        End Try

        ' Return result
        Return drCypher
    End Function


    ''' <summary>
    ''' Same as GetDataRow with parameters, except String values use LIKE. A pattern can match
    ''' several rows, and only the first in server order is returned.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCypher
        Dim drCypher As clsRalbetoDrCypher = Nothing

        ' Purpose:	Retrieves data from table Cypher into a DataTable.
        ' To use:	Call this method to obtain a DataTable filled with data retrieved from table "Cypher".
        ' Comments:	This method retrieves the first matching Cypher record in the table.

        Try
            Dim strSQLCommand As String
            Dim lstConditions As New List(Of String)

            ' Build the SQL command
            strSQLCommand = "SELECT [CyhperType] " & _
                                  "FROM [Cypher]"

            ' Add the WHERE clause for each parameter
            For Each parSqlParameter As SqlParameter In aspParams
                ' make sure parameter name starts with an @
                If parSqlParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parSqlParameter.ParameterName)
                End If
                ' add condition
                If TypeOf parSqlParameter.Value Is String Then
                    lstConditions.Add("[" & parSqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parSqlParameter.ParameterName)
                Else
                    lstConditions.Add("[" & parSqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parSqlParameter.ParameterName)
                End If
            Next
            If lstConditions.Count > 0 Then strSQLCommand &= " WHERE " & Join(lstConditions.ToArray(), " AND ")

            ' Create SQL command
            Using cmdSelect As New SqlCommand(strSQLCommand, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create a data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' Create a DataTable
                    Using dtCypher As New clsRalbetoDtCypher

                        ' Execute the SQL command and fill the DataTable
                        daAdapter.Fill(dtCypher)

                        ' Did any record got returned?
                        If dtCypher.Rows.Count > 0 Then
                            drCypher = CType(dtCypher.Rows(0), clsRalbetoDrCypher)
                        End If

                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataRow: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
        End Try

        ' Return result
        Return drCypher
    End Function

    ''' <summary>
    ''' Key lookup by CyhperType inside the caller's transaction; Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strCyhperType As String) As clsRalbetoDrCypher

        ' Purpose:	Retrieves data from table Cypher into a DataTable.
        ' To use:	Call this method to obtain a DataTable filled with data retrieved from
        '               table "Cypher".
        ' Comments:	This method retrieves the first matching Cypher record in the table.

        Dim drCypher As clsRalbetoDrCypher = Nothing
        Dim strSQLCommand As String

        Try
            ' Build the SQL command
            strSQLCommand = "SELECT [CyhperType] " & _
                            "FROM [Cypher] " & _
                            "WHERE [CyhperType] = @CyhperType"

            ' Create SQL command
            Using cmdSelect As New SqlCommand(strSQLCommand, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' A Nothing strCyhperType is not sent as NULL, so the command fails rather than
                ' returning Nothing.
                cmdSelect.Parameters.AddWithValue("@CyhperType", strCyhperType)

                ' Create a data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' Create a DataTable
                    Using dtCypher As New clsRalbetoDtCypher

                        ' Execute the SQL command and fill the DataTable
                        daAdapter.Fill(dtCypher)

                        ' Did any record got returned?
                        If dtCypher.Rows.Count > 0 Then
                            drCypher = CType(dtCypher.Rows(0), clsRalbetoDrCypher)
                        End If

                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataRow: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
        End Try

        ' Return result
        Return drCypher

    End Function


#End Region

#Region " GET DATATABLE METHODS "

    ''' <summary>
    ''' Returns every row, possibly as an empty table, and never Nothing on success.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtCypher

        ' Purpose:	Retrieves data from table Cypher into a DataTable.
        ' To use:	Call this method to obtain a DataTable filled with data retrieved from
        '               table "Cypher".
        ' Comments:	This method retrieves all Cypher records in the table.

        Dim dtCypher As clsRalbetoDtCypher
        Dim strSQLCommand As String


        Try
            ' Build the SQL command
            strSQLCommand = "SELECT [CyhperType] " & _
                            "FROM [Cypher]"
            ' Create SQL command
            Using cmdSelect As New SqlCommand(strSQLCommand, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                ' Create a data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' Create a DataTable
                    dtCypher = New clsRalbetoDtCypher

                    ' Execute the SQL command and fill the DataTable
                    daAdapter.Fill(dtCypher)
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
        End Try

        ' Return result
        Return dtCypher
    End Function

    ''' <summary>
    ''' Returns every row in the order given by strOrderBy. An empty or Nothing strOrderBy leaves
    ''' the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtCypher

        ' Purpose:	Retrieves data from table Cypher into a DataTable.
        ' To use:	Call this method to obtain a DataTable filled with data retrieved from
        '               table "Cypher".
        ' Comments:	This method retrieves all Cypher records in the table.

        Dim dtCypher As clsRalbetoDtCypher
        Dim strSQLCommand As String


        Try
            ' Build the SQL command
            strSQLCommand = "SELECT [CyhperType] " & _
                            "FROM [Cypher] " & _
                            "ORDER BY " & CheckOrderBy(strOrderBy)


            ' Create SQL command
            Using cmdSelect As New SqlCommand(strSQLCommand, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                ' Create a data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' Create a DataTable
                    dtCypher = New clsRalbetoDtCypher

                    ' Execute the SQL command and fill the DataTable
                    daAdapter.Fill(dtCypher)
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
        End Try

        ' Return result
        Return dtCypher
    End Function

    ''' <summary>
    ''' Zero parameters yields the whole table. Every condition uses "=", so String values are
    ''' matched exactly.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCypher

        ' Purpose:	Retrieves data from table Cypher into a DataTable.
        ' To use:	Call this method to obtain a DataTable filled with data retrieved from table "Cypher".
        ' Comments:	This method retrieves one or more Cypher records in the table.
        '               Pass no parameters for an unfiltered list.

        Dim dtCypher As clsRalbetoDtCypher
        Dim strSQLCommand As String


        Try
            Dim lstConditions As New List(Of String)

            ' Build the SQL command
            strSQLCommand = "SELECT [CyhperType] " & _
                                  "FROM [Cypher]"

            ' Add the WHERE clause for each parameter
            For Each parSqlParameter As SqlParameter In aspParams
                ' make sure parameter name starts with an @
                If parSqlParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parSqlParameter.ParameterName)
                End If
                ' add condition
                lstConditions.Add("[" & parSqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parSqlParameter.ParameterName)
            Next
            ' Each parameter adds one AND condition whose column is the parameter name without
            ' '@'. For example, "@CyhperType" becomes "[CyhperType] = @CyhperType".
            If lstConditions.Count > 0 Then strSQLCommand &= " WHERE " & Join(lstConditions.ToArray(), " AND ")

            ' Create SQL command
            Using cmdSelect As New SqlCommand(strSQLCommand, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' The same parameter instances cannot be reused in another call, because each one
                ' stays attached to this command's collection.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create a data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Create a DataTable
                    dtCypher = New clsRalbetoDtCypher

                    ' Execute the SQL command and fill the DataTable
                    daAdapter.Fill(dtCypher)
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
        End Try

        ' Return result
        Return dtCypher
    End Function


    ''' <summary>
    ''' Exact-match filtering as in GetDataTable, then sorting by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCypher

        ' Purpose:	Retrieves data from table Cypher into a DataTable.
        ' To use:	Call this method to obtain a DataTable filled with data retrieved from table "Cypher".
        ' Comments:	This method retrieves one or more Cypher records in the table.
        '               Pass no parameters for an unfiltered list.

        Dim dtCypher As clsRalbetoDtCypher
        Dim strSQLCommand As String


        Try
            Dim lstConditions As New List(Of String)

            ' Build the SQL command
            strSQLCommand = "SELECT [CyhperType] " & _
                                  "FROM [Cypher]"

            ' Add the WHERE clause for each parameter
            For Each parSqlParameter As SqlParameter In aspParams
                ' make sure parameter name starts with an @
                If parSqlParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parSqlParameter.ParameterName)
                End If
                ' add condition
                lstConditions.Add("[" & parSqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parSqlParameter.ParameterName)
            Next
            ' The ORDER BY must be appended after this WHERE clause; the reverse order is not
            ' valid SQL.
            If lstConditions.Count > 0 Then strSQLCommand &= " WHERE " & Join(lstConditions.ToArray(), " AND ")

            ' Add an ORDER BY clause
            strSQLCommand &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create SQL command
            Using cmdSelect As New SqlCommand(strSQLCommand, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create a data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Create a DataTable
                    dtCypher = New clsRalbetoDtCypher

                    ' Execute the SQL command and fill the DataTable
                    daAdapter.Fill(dtCypher)
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
        End Try

        ' Return result
        Return dtCypher
    End Function
    ''' <summary>
    ''' Same as GetDataTable with parameters, except String values use LIKE, so '%' and '_' in them
    ''' act as wildcards.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCypher

        ' Purpose:	Retrieves data from table Cypher into a DataTable.
        ' To use:	Call this method to obtain a DataTable filled with data retrieved from table "Cypher".
        ' Comments:	This method retrieves one or more Cypher records in the table.
        '               Pass no parameters for an unfiltered list.

        Dim dtCypher As clsRalbetoDtCypher
        Dim strSQLCommand As String


        Try
            Dim lstConditions As New List(Of String)

            ' Build the SQL command
            strSQLCommand = "SELECT [CyhperType] " & _
                                  "FROM [Cypher]"

            ' Add the WHERE clause for each parameter
            For Each parSqlParameter As SqlParameter In aspParams
                ' make sure parameter name starts with an @
                If parSqlParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parSqlParameter.ParameterName)
                End If
                ' add condition
                If TypeOf parSqlParameter.Value Is String Then
                    lstConditions.Add("[" & parSqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & parSqlParameter.ParameterName)
                Else
                    ' Non-string values, including DBNull, fall back to "=" here.
                    lstConditions.Add("[" & parSqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & parSqlParameter.ParameterName)
                End If
            Next
            If lstConditions.Count > 0 Then strSQLCommand &= " WHERE " & Join(lstConditions.ToArray(), " AND ")

            ' Create SQL command
            Using cmdSelect As New SqlCommand(strSQLCommand, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create a data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)

                    ' Create a DataTable
                    dtCypher = New clsRalbetoDtCypher

                    ' Execute the SQL command and fill the DataTable
                    daAdapter.Fill(dtCypher)
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCypher.GetDataTable: Error retrieving data from table ""Cypher"": " & ex.Message, ex)
        End Try

        ' Return result
        Return dtCypher
    End Function


#End Region

End Class
