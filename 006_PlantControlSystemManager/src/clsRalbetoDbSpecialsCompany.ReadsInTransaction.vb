' Reads rows of the SpecialsCompany table (SpecialID and CompanyID pairs) inside a connection and
' transaction supplied by the caller, and returns them as a single typed row, a typed table or a
' typed dataset. Each reader builds one SELECT string, attaches parameters, fills the result
' through a SqlDataAdapter with a 15-second timeout and hands it back to the caller, who then owns
' it. Filter variants turn each supplied SqlParameter name into a column comparison after checking
' the name's shape. Sort variants append ORDER BY text that ValidateOrderByClause must accept
' first. Any failure other than a thread abort is rethrown as an ApplicationException, with the
' original exception kept as InnerException.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSpecialsCompany
    ''' <summary>
    ''' Loads a clsRalbetoDrSpecialsCompany object from the database.
    ''' </summary>
    ''' <returns>clsRalbetoDrSpecialsCompany object</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpecialID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDrSpecialsCompany
        ' Stays Nothing when the query finds no row, so callers must test for Nothing rather than
        ' expect an exception when the pair is missing.
        Dim drSpecialsCompany As clsRalbetoDrSpecialsCompany = Nothing

        Try
            ' Both key values go in as parameters, so the integers never become part of the SQL
            ' text; if several rows match, only the first one returned is used below.
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID"
            ' Passing stTransaction enlists the command in the caller's transaction. When the
            ' connection has a pending local transaction, SqlCommand refuses to execute unless
            ' that same transaction is supplied, so Nothing only works when no transaction is
            ' open.
            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' The timeout is in seconds; a query that runs longer raises a SqlException, which
                ' the general catch below wraps.
                scmSqlCommand.CommandTimeout = 15
                ' AddWithValue infers the parameter type from the Integer argument, so both keys
                ' are sent as int values.
                scmSqlCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scmSqlCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                ' Fill opens the connection if it is closed and returns it to that state
                ' afterwards; when a transaction is in use the connection is already open and
                ' stays open.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    Using DtSpecialsCompany As New clsRalbetoDtSpecialsCompany()
                        ' Result columns are matched to the typed table's columns by name, which
                        ' is why the SELECT lists the names explicitly.
                        sdaSqlDataAdapter.Fill(DtSpecialsCompany)

                        ' With zero rows the table is disposed unused and drSpecialsCompany keeps
                        ' its Nothing value.
                        If (DtSpecialsCompany.Rows.Count > 0) Then
                            ' The cast relies on clsRalbetoDtSpecialsCompany creating its rows as
                            ' clsRalbetoDrSpecialsCompany; otherwise an InvalidCastException surfaces
                            ' wrapped below. The row is returned after its table is disposed and
                            ' still refers to that table.
                            drSpecialsCompany = CType(DtSpecialsCompany.Rows(0), clsRalbetoDrSpecialsCompany)
                        End If
                    End Using
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort reaches callers as itself rather than
            ' being wrapped as a data error by the general handler below.
            Throw
        Catch Ex As Exception
            ' The message copies the inner text, and InnerException keeps the original object, so
            ' SqlException details such as error numbers stay reachable for callers that need
            ' them.
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataRow: Error retrieving data from table ""SpecialsCompany"": " + Ex.Message, Ex)
        End Try

        Return drSpecialsCompany
    End Function
    ''' <summary>
    ''' Loads a clsRalbetoDtSpecialsCompany object from the database.
    ''' </summary>
    ''' <returns>clsRalbetoDtSpecialsCompany object</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtSpecialsCompany
        ' Assigned only inside the Try; because every catch branch throws, the Return is reached
        ' only after a successful Fill.
        Dim DtSpecialsCompany As clsRalbetoDtSpecialsCompany

        Try
            ' Without a WHERE clause every row of the table is loaded, so the result grows with
            ' the table.
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    ' Not wrapped in Using, unlike the table in GetDataRow: it must outlive this
                    ' method, and disposing it becomes the caller's job.
                    DtSpecialsCompany = New clsRalbetoDtSpecialsCompany()
                    sdaSqlDataAdapter.Fill(DtSpecialsCompany)
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Any failure here, including a closed connection or a transaction that belongs to
            ' another connection, surfaces only as this wrapper.
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " + Ex.Message, Ex)
        End Try

        Return DtSpecialsCompany
    End Function
    ''' <summary>
    ''' Loads all rows like the unfiltered GetDataTable, sorted by caller-supplied text. The sort
    ''' text is spliced in as SQL because a parameter can only carry a value, not a column name, so
    ''' it must pass ValidateOrderByClause first.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtSpecialsCompany
        Dim DtSpecialsCompany As clsRalbetoDtSpecialsCompany

        Try
            ' Validation runs inside the Try, so rejected sort text reaches the caller as an
            ' ApplicationException wrapping the one ValidateOrderByClause throws. For example,
            ' "CompanyID DESC" yields "... FROM [SpecialsCompany] ORDER BY CompanyID DESC".
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] ORDER BY " + ValidateOrderByClause(strOrderBy)
            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    ' As in the other readers, the table is created only after the command and
                    ' adapter exist, and it is returned undisposed.
                    DtSpecialsCompany = New clsRalbetoDtSpecialsCompany()
                    sdaSqlDataAdapter.Fill(DtSpecialsCompany)
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " + Ex.Message, Ex)
        End Try

        Return DtSpecialsCompany
    End Function
    ''' <summary>
    ''' Loads a clsRalbetoDtSpecialsCompany object from the database, using the aspParams SqlParameter
    ''' entries as WHERE clauses.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter</param>
    ''' <returns>clsRalbetoDtSpecialsCompany object</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecialsCompany
        Dim DtSpecialsCompany As clsRalbetoDtSpecialsCompany

        Try
            ' Holds one condition per parameter; they are later joined with AND, so a row must
            ' satisfy every supplied parameter to be returned.
            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            ' Called with no parameters, the array is empty, the loop does nothing, no WHERE is
            ' added and the whole table is returned.
            For Each spParam As SqlParameter In aspParams
                ' The name serves both as the placeholder in the SQL text and as the key
                ' SqlCommand uses to bind the value, so it must carry the '@' prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' The name is also copied into the SQL text as a column name, so only '@' followed
                ' by word characters (letters, digits, underscore) is accepted. "@CompanyID"
                ' passes, while "@Company ID" or "@a]" are rejected before any SQL is built.
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " + spParam.ParameterName)
                End If
                ' Trim strips the '@'; after the regex check there is only the leading one, so
                ' "@CompanyID" becomes "[CompanyID] = @CompanyID". A name that passes but is not a
                ' column of the table fails only at the server.
                aList.Add("[" + spParam.ParameterName.Trim(CChar("@")) + "] = " + spParam.ParameterName)
            Next
            If (aList.Count > 0) Then
                ' For "@SpecialID" and "@CompanyID" the text becomes "... FROM [SpecialsCompany]
                ' WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID".
                strSql += " WHERE " + Join(aList.ToArray, " AND ")
            End If
            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                ' The caller's own SqlParameter objects are added, not copies, so their values
                ' must be set before the call. A SqlParameter can sit in only one parameter
                ' collection at a time.
                scmSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    ' The typed table receives only rows matching all conditions; an unmatched
                    ' filter returns an empty table, not Nothing.
                    DtSpecialsCompany = New clsRalbetoDtSpecialsCompany()
                    sdaSqlDataAdapter.Fill(DtSpecialsCompany)
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " + Ex.Message, Ex)
        End Try

        Return DtSpecialsCompany
    End Function
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecialsCompany
        Dim DtSpecialsCompany As clsRalbetoDtSpecialsCompany

        Try
            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            ' All parameter names are checked before the sort text, so a bad name is reported
            ' ahead of a bad ORDER BY even when both are wrong.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " + spParam.ParameterName)
                End If
                ' Same equality condition as the unsorted filter; the column name comes from the
                ' parameter name with its '@' removed.
                aList.Add("[" + spParam.ParameterName.Trim(CChar("@")) + "] = " + spParam.ParameterName)
            Next
            If (aList.Count > 0) Then
                strSql += " WHERE " + Join(aList.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE clause. With "@CompanyID" and "SpecialID DESC" the
            ' text ends "WHERE [CompanyID] = @CompanyID ORDER BY SpecialID DESC".
            strSql += " ORDER BY " + ValidateOrderByClause(strOrderBy)
            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                ' Parameters are attached only after the SQL text is complete; binding happens by
                ' name, so their order in the array does not matter.
                scmSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    DtSpecialsCompany = New clsRalbetoDtSpecialsCompany()
                    sdaSqlDataAdapter.Fill(DtSpecialsCompany)
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " + Ex.Message, Ex)
        End Try

        Return DtSpecialsCompany
    End Function
    ''' <summary>
    ''' Loads a clsRalbetoDtSpecialsCompany object from the database, using the aspParams SqlParameter
    ''' entries as WHERE clauses with a LIKE query.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter</param>
    ''' <returns>clsRalbetoDtSpecialsCompany object</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecialsCompany
        Dim DtSpecialsCompany As clsRalbetoDtSpecialsCompany

        Try
            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " + spParam.ParameterName)
                End If
                ' The operator depends on the runtime type of Value, not on the parameter's
                ' DbType. A String selects LIKE; anything else, including Integer, DBNull or
                ' Nothing, selects "=". No wildcards are added: the caller writes '%' or '_' into
                ' the string, so "12%" gives "[CompanyID] LIKE @CompanyID", while Integer 12 gives
                ' "[CompanyID] = @CompanyID".
                If (TypeOf spParam.Value Is String) Then
                    aList.Add("[" + spParam.ParameterName.Trim(CChar("@")) + "] LIKE " + spParam.ParameterName)
                Else
                    aList.Add("[" + spParam.ParameterName.Trim(CChar("@")) + "] = " + spParam.ParameterName)
                End If
            Next
            ' LIKE and equality conditions can be mixed in one query and are combined with AND
            ' exactly as in the plain filter.
            If (aList.Count > 0) Then
                strSql += " WHERE " + Join(aList.ToArray, " AND ")
            End If
            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                ' The values bound here are the ones the LIKE patterns and equality tests above
                ' refer to by name.
                scmSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    DtSpecialsCompany = New clsRalbetoDtSpecialsCompany()
                    sdaSqlDataAdapter.Fill(DtSpecialsCompany)
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " + Ex.Message, Ex)
        End Try

        Return DtSpecialsCompany
    End Function
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecialsCompany
        Dim DtSpecialsCompany As clsRalbetoDtSpecialsCompany

        Try
            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " + spParam.ParameterName)
                End If
                ' Same choice as GetDataTableLike: only a String Value turns the comparison into
                ' LIKE.
                If (TypeOf spParam.Value Is String) Then
                    aList.Add("[" + spParam.ParameterName.Trim(CChar("@")) + "] LIKE " + spParam.ParameterName)
                Else
                    aList.Add("[" + spParam.ParameterName.Trim(CChar("@")) + "] = " + spParam.ParameterName)
                End If
            Next
            If (aList.Count > 0) Then
                strSql += " WHERE " + Join(aList.ToArray, " AND ")
            End If
            ' Sorting is applied after the LIKE and equality filtering, using the same validated
            ' text as the other Sort variants.
            strSql += " ORDER BY " + ValidateOrderByClause(strOrderBy)
            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                ' If a parameter's Value is changed between building the text and executing, the
                ' operator chosen above no longer follows from the new type.
                scmSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    DtSpecialsCompany = New clsRalbetoDtSpecialsCompany()
                    sdaSqlDataAdapter.Fill(DtSpecialsCompany)
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " + Ex.Message, Ex)
        End Try

        Return DtSpecialsCompany
    End Function
    ''' <summary>
    ''' Loads a clsRalbetoDtSpecialsCompany object from the database.
    ''' </summary>
    ''' <returns>clsRalbetoDtSpecialsCompany object</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpecialID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDtSpecialsCompany
        Dim DtSpecialsCompany As clsRalbetoDtSpecialsCompany

        Try
            ' Returns a table holding zero or more rows for the key pair, unlike GetDataRow, which
            ' yields only the first row or Nothing.
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID"
            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                ' Both values are bound as parameters, so any Integer, including zero or a
                ' negative number, is sent as given and simply matches nothing if absent.
                scmSqlCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scmSqlCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    DtSpecialsCompany = New clsRalbetoDtSpecialsCompany()
                    sdaSqlDataAdapter.Fill(DtSpecialsCompany)
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " + Ex.Message, Ex)
        End Try

        Return DtSpecialsCompany
    End Function
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpecialID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDtSpecialsCompany
        Dim DtSpecialsCompany As clsRalbetoDtSpecialsCompany

        Try
            ' The ORDER BY applies only to the rows that match both keys, and the sort text is
            ' validated before the command is created.
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID ORDER BY " + ValidateOrderByClause(strOrderBy)
            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                scmSqlCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scmSqlCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    DtSpecialsCompany = New clsRalbetoDtSpecialsCompany()
                    sdaSqlDataAdapter.Fill(DtSpecialsCompany)
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " + Ex.Message, Ex)
        End Try

        Return DtSpecialsCompany
    End Function
    ''' <summary>
    ''' Loads a clsRalbetoDsSpecialsCompany object from the database.
    ''' </summary>
    ''' <returns>clsRalbetoDsSpecialsCompany object</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsSpecialsCompany
        Dim dsSpecialsCompany As clsRalbetoDsSpecialsCompany

        Try
            ' Returns the whole table like the unfiltered GetDataTable, but inside a typed
            ' dataset.
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dsSpecialsCompany = New clsRalbetoDsSpecialsCompany()
                    ' Filling with the name "SpecialsCompany" puts the rows into the dataset table
                    ' of that name; Fill creates such a table when the dataset does not already
                    ' contain one.
                    sdaSqlDataAdapter.Fill(dsSpecialsCompany, "SpecialsCompany")
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " + Ex.Message, Ex)
        End Try

        Return dsSpecialsCompany
    End Function
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsSpecialsCompany
        Dim dsSpecialsCompany As clsRalbetoDsSpecialsCompany

        Try
            ' Sort text is validated before the command exists, so a rejected clause never reaches
            ' the server.
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] ORDER BY " + ValidateOrderByClause(strOrderBy)
            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dsSpecialsCompany = New clsRalbetoDsSpecialsCompany()
                    ' The dataset is returned undisposed, and the sorted rows sit in its
                    ' "SpecialsCompany" table.
                    sdaSqlDataAdapter.Fill(dsSpecialsCompany, "SpecialsCompany")
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " + Ex.Message, Ex)
        End Try

        Return dsSpecialsCompany
    End Function
    ''' <summary>
    ''' Loads a clsRalbetoDsSpecialsCompany object from the database, using the aspParams SqlParameter
    ''' entries as WHERE clauses.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter</param>
    ''' <returns>clsRalbetoDsSpecialsCompany object</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecialsCompany
        Dim dsSpecialsCompany As clsRalbetoDsSpecialsCompany

        Try
            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            ' Parameter names get the same two checks as in the table readers, since each name is
            ' copied into the SQL text as a column.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " + spParam.ParameterName)
                End If
                ' Example: "@SpecialID" with value 4 adds "[SpecialID] = @SpecialID" and returns
                ' only rows whose SpecialID is 4.
                aList.Add("[" + spParam.ParameterName.Trim(CChar("@")) + "] = " + spParam.ParameterName)
            Next
            If (aList.Count > 0) Then
                strSql += " WHERE " + Join(aList.ToArray, " AND ")
            End If
            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                scmSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dsSpecialsCompany = New clsRalbetoDsSpecialsCompany()
                    ' Filtered rows land in the "SpecialsCompany" table of the dataset, which is
                    ' empty when nothing matches.
                    sdaSqlDataAdapter.Fill(dsSpecialsCompany, "SpecialsCompany")
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " + Ex.Message, Ex)
        End Try

        Return dsSpecialsCompany
    End Function
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecialsCompany
        Dim dsSpecialsCompany As clsRalbetoDsSpecialsCompany

        Try
            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " + spParam.ParameterName)
                End If
                aList.Add("[" + spParam.ParameterName.Trim(CChar("@")) + "] = " + spParam.ParameterName)
            Next
            If (aList.Count > 0) Then
                strSql += " WHERE " + Join(aList.ToArray, " AND ")
            End If
            ' The sort text is appended after the WHERE clause, or directly after the FROM when no
            ' parameters were given.
            strSql += " ORDER BY " + ValidateOrderByClause(strOrderBy)
            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                scmSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dsSpecialsCompany = New clsRalbetoDsSpecialsCompany()
                    ' As with the other dataset readers, the target table name passed to Fill
                    ' decides where the rows go.
                    sdaSqlDataAdapter.Fill(dsSpecialsCompany, "SpecialsCompany")
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " + Ex.Message, Ex)
        End Try

        Return dsSpecialsCompany
    End Function
    ''' <summary>
    ''' Loads a clsRalbetoDsSpecialsCompany object from the database, using the aspParams SqlParameter
    ''' entries as WHERE clauses with a LIKE query.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter</param>
    ''' <returns>clsRalbetoDsSpecialsCompany object</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecialsCompany
        Dim dsSpecialsCompany As clsRalbetoDsSpecialsCompany

        Try
            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " + spParam.ParameterName)
                End If
                ' A string value that contains no wildcard still uses LIKE; the caller decides
                ' whether to add '%' or '_'.
                If (TypeOf spParam.Value Is String) Then
                    aList.Add("[" + spParam.ParameterName.Trim(CChar("@")) + "] LIKE " + spParam.ParameterName)
                Else
                    aList.Add("[" + spParam.ParameterName.Trim(CChar("@")) + "] = " + spParam.ParameterName)
                End If
            Next
            If (aList.Count > 0) Then
                ' Without parameters, no WHERE is added and all rows come back, as in the other
                ' filter variants.
                strSql += " WHERE " + Join(aList.ToArray, " AND ")
            End If
            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                scmSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dsSpecialsCompany = New clsRalbetoDsSpecialsCompany()
                    sdaSqlDataAdapter.Fill(dsSpecialsCompany, "SpecialsCompany")
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " + Ex.Message, Ex)
        End Try

        Return dsSpecialsCompany
    End Function
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecialsCompany
        Dim dsSpecialsCompany As clsRalbetoDsSpecialsCompany

        Try
            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " + spParam.ParameterName)
                End If
                If (TypeOf spParam.Value Is String) Then
                    aList.Add("[" + spParam.ParameterName.Trim(CChar("@")) + "] LIKE " + spParam.ParameterName)
                Else
                    aList.Add("[" + spParam.ParameterName.Trim(CChar("@")) + "] = " + spParam.ParameterName)
                End If
            Next
            If (aList.Count > 0) Then
                strSql += " WHERE " + Join(aList.ToArray, " AND ")
            End If
            ' Sorting follows the same ValidateOrderByClause rules as every other Sort variant in
            ' the class.
            strSql += " ORDER BY " + ValidateOrderByClause(strOrderBy)
            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                scmSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dsSpecialsCompany = New clsRalbetoDsSpecialsCompany()
                    ' Rows are matched and sorted on the server, then copied into the dataset's
                    ' "SpecialsCompany" table.
                    sdaSqlDataAdapter.Fill(dsSpecialsCompany, "SpecialsCompany")
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " + Ex.Message, Ex)
        End Try

        Return dsSpecialsCompany
    End Function
    ''' <summary>
    ''' Loads a clsRalbetoDsSpecialsCompany object from the database.
    ''' </summary>
    ''' <returns>clsRalbetoDsSpecialsCompany object</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpecialID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDsSpecialsCompany
        Dim dsSpecialsCompany As clsRalbetoDsSpecialsCompany

        Try
            ' Gives the same zero-or-more-rows result as the key-pair GetDataTable, but inside a
            ' dataset.
            Dim strSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID"
            Using scmSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                scmSqlCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scmSqlCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    dsSpecialsCompany = New clsRalbetoDsSpecialsCompany()
                    ' For a pair that does not exist, the dataset's "SpecialsCompany" table is
                    ' returned empty, not Nothing.
                    sdaSqlDataAdapter.Fill(dsSpecialsCompany, "SpecialsCompany")
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " + Ex.Message, Ex)
        End Try

        Return dsSpecialsCompany
    End Function
    ''' <summary>
    ''' Accepts only a comma-separated list of column names, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function ValidateOrderByClause(ByVal strOrderBy As String) As String
        ' Each item is a bracketed name (any characters except ']') or a run of word characters,
        ' optionally continued by dotted parts such as "t.[CompanyID]", then optionally ASC or
        ' DESC after whitespace. Items are separated by commas with optional spaces, and
        ' surrounding spaces are allowed. "[CompanyID] desc, SpecialID" matches; "CompanyID;" and
        ' "LEN(CompanyID)" do not, since ';' and parentheses fall outside the pattern.
        Dim strPattern As String = "^\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?)*\s*$"
        ' Nothing is tested first because Regex.IsMatch throws ArgumentNullException on a null
        ' input. An empty or all-blank string fails the pattern, since at least one name is
        ' required. IgnoreCase lets "asc" and "Desc" through.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, strPattern, RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " + strOrderBy)
        End If
        ' The accepted text is returned unchanged, with its spacing and case, for the caller to
        ' append after "ORDER BY". Names are not checked against the table's columns, so an
        ' unknown column fails only when the query runs.
        Return strOrderBy
    End Function
End Class
