Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSystemIssues

#Region "FieldNames"

#End Region

#Region "SystemIssues Methods"

#Region "Db Write Methods"

    ''' <summary>
    ''' Update existing record
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrSystemIssues)

        Try

            ' Every column except the key is overwritten from drRow. A row loaded earlier and
            ' edited in memory therefore replaces whatever is stored now. The key is never
            ' changed. An ID with no matching record updates zero rows and raises no error,
            ' because the affected-row count is not checked.
            Const strStmt As String = "UPDATE [SystemIssues] SET " &
                    "[fldSystemIssuesDate] = @fldSystemIssuesDate, " &
                    "[fldSystemIssuesRaisedBy] = @fldSystemIssuesRaisedBy, " &
                    "[fldSystemIssuesDescription] = @fldSystemIssuesDescription, " &
                    "[fldSystemIssuesStateID] = @fldSystemIssuesStateID, " &
                    "[fldSystemIssuesComments] = @fldSystemIssuesComments, " &
                    "[fldSystemIssuesPriority] = @fldSystemIssuesPriority, " &
                    "[fldSystemIssuesCompleteDate] = @fldSystemIssuesCompleteDate " &
                    "WHERE [fldSystemIssuesID] = @fldSystemIssuesID"

            ' The command joins the caller's transaction on the caller's connection. This
            ' method never opens, commits, rolls back or closes anything. The connection must
            ' already be open, and if it has a pending transaction, ADO.NET requires that same
            ' transaction to be passed here.
            Using objCmd As New SqlCommand(strStmt, scConnection, stTransaction)

                ' CommandTimeout is in seconds. An update that runs longer fails, and the
                ' failure reaches the caller through the ApplicationException below.
                objCmd.CommandTimeout = 30
                ' Values are sent as read from the row, so a DBNull column value, such as an
                ' unset completion date, is written as SQL NULL.
                objCmd.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSystemIssuesID)
                objCmd.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSystemIssuesDate)
                objCmd.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSystemIssuesRaisedBy)
                objCmd.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSystemIssuesDescription)
                objCmd.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSystemIssuesStateID)
                objCmd.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSystemIssuesComments)
                objCmd.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = drRow.Item(FieldNamefldSystemIssuesPriority)
                objCmd.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSystemIssuesCompleteDate)

                ' Execute update query
                objCmd.ExecuteNonQuery()

            End Using

        Catch exp As Threading.ThreadAbortException
            ' The exception is rethrown unchanged so an aborting thread keeps its exception
            ' type instead of being wrapped in the ApplicationException below.
            Throw

        Catch exp As Exception
            ' Any other failure, including a timeout or a constraint violation, reaches the
            ' caller as an ApplicationException naming this method, with the original kept as
            ' InnerException.
            Throw New ApplicationException("clsDbSystemIssues.Update: Error updating record in table ""SystemIssues"": " & exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Update existing record
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal lngfldSystemIssuesID As Long, ByVal ParamArray aspParams() As SqlParameter)

        ' Built from the caller's parameters only, so the set of columns updated varies from
        ' call to call.
        Dim strStmt As String

        ' Set up list of fields.
        Dim lstFields As New List(Of String)

        Try

            ' Every name is checked before any SQL is sent, so one bad name aborts the whole
            ' update and nothing is written. The name without its "@" is used as a column
            ' identifier, so it must match a real column of SystemIssues or SQL Server rejects
            ' the statement.
            For Each objParam As SqlParameter In aspParams

                ' Parameter names must start with '@'.
                If Not objParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)

                ' Add field and its' matching parameter. This ensures the query doesn't fall over
                ' because of a missing field.
                lstFields.Add("[" & objParam.ParameterName.TrimStart("@"c) & "] = " & objParam.ParameterName)

            Next objParam

            ' Each caller parameter names its own column. For example,
            ' "@fldSystemIssuesPriority" becomes "[fldSystemIssuesPriority] =
            ' @fldSystemIssuesPriority". Only the columns passed are changed, and the others
            ' keep their stored values. The record key is bound separately below and appears
            ' only in the WHERE clause.
            strStmt = "UPDATE [SystemIssues] SET " & String.Join(", ", lstFields.ToArray()) & " WHERE [fldSystemIssuesID] = @fldSystemIssuesID"

            Using objSqlCmd As New SqlClient.SqlCommand(strStmt, scConnection, stTransaction)

                ' CommandTimeout is in seconds. A longer-running update fails and is wrapped
                ' below.
                objSqlCmd.CommandTimeout = 30
                ' The caller's SqlParameter objects are added to this command itself. ADO.NET
                ' refuses a parameter that already belongs to another command's collection, so
                ' each call needs its own parameter objects.
                objSqlCmd.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID

                ' Add all parameters as passed by the user.
                objSqlCmd.Parameters.AddRange(aspParams)

                ' Execute query.
                objSqlCmd.ExecuteNonQuery()

            End Using

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbSystemIssues.Update: Error updating record in table ""SystemIssues"": " & exp.Message, exp)

        End Try

    End Sub

#End Region

#Region "Db Fetch Methods"

    ''' <summary>
    ''' Ensure that an ORDER BY expression holds only column names, separators and sort directions.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        ' Null or empty text skips the check and leaves the rows unsorted. Otherwise only column
        ' names, each with an optional ASC or DESC, are allowed. For example,
        ' "[fldSystemIssuesPriority] DESC, [fldSystemIssuesID]" passes, while anything holding a
        ' quote, semicolon, dash, parenthesis or "@" is rejected. The result is pasted into the
        ' SQL text without parameters, so widening this pattern widens what callers can put into
        ' the statement.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
            Throw New ApplicationException("Invalid ORDER BY expression: " & strOrderBy)

        ' Returned unchanged, so callers get back exactly the text they passed once it passes
        ' the check.
        Return OrderByTerm(strOrderBy)

    End Function

    ''' <summary>
    ''' Get exactly one record from the database
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrSystemIssues

        ' This stays Nothing when the table holds no rows, which is how callers learn that
        ' nothing was found.
        Dim dr As clsDrSystemIssues = Nothing

        Try

            Dim strSql As String

            ' Select statement for loading the item.
            strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"

            ' Connect to the database and execute the query.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Define query command.
                Using scCommand As New SqlCommand(strSql, scConnection)

                    ' CommandTimeout is in seconds. A query running longer fails with a
                    ' SqlException, which is wrapped below.
                    scCommand.CommandTimeout = 30

                    ' Prepare data adapter for data retrieval.
                    Using daSystemIssues As New SqlDataAdapter(scCommand)

                        Using dtSystemIssues As New clsDtSystemIssues

                            ' Fill DataTable with query results.
                            daSystemIssues.Fill(dtSystemIssues)

                            ' Without a WHERE clause, this reads the whole table and keeps
                            ' only its first row. SQL Server gives no fixed order without
                            ' ORDER BY, so which record comes back is not defined.
                            If dtSystemIssues.Rows.Count > 0 Then
                                ' The cast relies on clsDtSystemIssues creating
                                ' clsDrSystemIssues rows. Any other row type throws
                                ' InvalidCastException, which is wrapped below.
                                dr = DirectCast(dtSystemIssues.Rows(0), clsDrSystemIssues)
                            End If

                        End Using

                    End Using 'daSystemIssues

                End Using 'scCommand

                ' Close the connection.
                scConnection.Close()

            End Using 'scConnection

        Catch exp As Threading.ThreadAbortException
            ' Rethrown unchanged so an aborting thread is not turned into an
            ' ApplicationException.
            Throw

        Catch exp As Exception
            ' Connection, query and cast failures all arrive here and reach the caller
            ' wrapped, with the original kept as InnerException.
            Throw New ApplicationException("clsDbSystemIssues.GetDataRow: Error retrieving data from table ""SystemIssues"": " & exp.Message, exp)

        End Try

        Return dr

    End Function

    ''' <summary>
    ''' Get exactly one record from the database
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrSystemIssues

        ' Returns Nothing when no record matches. When several records match, only the first
        ' is returned and the rest are discarded.
        Dim dr As clsDrSystemIssues = Nothing

        Try

            Dim sqlParam As SqlParameter
            Dim strSql As String

            ' Set up list of key/value pairs to transform into a WHERE clause.
            Dim lstWhere As New List(Of String)

            ' Select statement for loading the item.
            strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"

            ' Add lookup values as required to WHERE clause.
            For Each sqlParam In aspParams

                ' Parameter names must start with '@'.
                If Not sqlParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' Add a condition like "[fldID] = @fldID".
                lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)

            Next sqlParam

            ' With no parameters, no WHERE clause is added and the whole table is read.
            ' Conditions are joined with AND. For example, "@fldSystemIssuesStateID" = 2
            ' together with "@fldSystemIssuesPriority" = 1 gives "WHERE
            ' [fldSystemIssuesStateID] = @fldSystemIssuesStateID AND [fldSystemIssuesPriority]
            ' = @fldSystemIssuesPriority". Trim("@"c) strips "@" from both ends of the name,
            ' not just the front.
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Connect to the database and execute the query.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Define query command.
                Using scCommand As New SqlCommand(strSql, scConnection)

                    ' The caller's SqlParameter objects join this command's collection, so
                    ' each call needs fresh parameter objects that belong to no other command.
                    scCommand.CommandTimeout = 30

                    ' Add all User-passed search parameters to the query.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Prepare data adapter for data retrieval.
                    Using daSystemIssues As New SqlDataAdapter(scCommand)

                        Using dtSystemIssues As New clsDtSystemIssues

                            ' Fill DataTable with query results.
                            daSystemIssues.Fill(dtSystemIssues)

                            If dtSystemIssues.Rows.Count > 0 Then
                                dr = DirectCast(dtSystemIssues.Rows(0), clsDrSystemIssues)
                            End If

                        End Using

                    End Using 'daSystemIssues

                End Using 'scCommand

                ' Close the connection.
                scConnection.Close()

            End Using 'scConnection

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataRow: Error retrieving data from table ""SystemIssues"": " & exp.Message, exp)

        End Try

        Return dr

    End Function


    ''' <summary>
    ''' Get exactly one record from the database using 'LIKE' expressions.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrSystemIssues

        ' This is the same lookup as the parameter-based GetDataRow, except that String values
        ' are matched with LIKE. Returns Nothing when no record matches, or the first of
        ' several matches.
        Dim dr As clsDrSystemIssues = Nothing

        Try

            Dim sqlParam As SqlParameter
            Dim strSql As String

            ' Set up list of key/value pairs to transform into a WHERE clause.
            Dim lstWhere As New List(Of String)

            ' Select statement for loading the item.
            strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"

            ' Add lookup values as required to WHERE clause.
            For Each sqlParam In aspParams

                ' Parameter names must start with '@'.
                If Not sqlParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' String values are treated as 'LIKE' expression. Any other type is treated as an equality.
                If TypeOf (sqlParam.Value) Is String Then
                    ' Only a String value selects LIKE, and the caller supplies the wildcards.
                    ' For example, "%valve%" matches any value containing "valve", while
                    ' "valve" alone matches only that text. Any %, _ or [ inside the searched
                    ' text also acts as a pattern character.
                    lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' Numbers, dates and DBNull values are compared by equality. A DBNull
                    ' value gives "= NULL", which matches no row under SQL Server's default
                    ' ANSI_NULLS setting, so empty columns cannot be searched for this way.
                    lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If

            Next sqlParam

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Connect to the database and execute the query.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Define query command.
                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Add all User-passed search parameters to the query.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Prepare data adapter for data retrieval.
                    Using daSystemIssues As New SqlDataAdapter(scCommand)

                        Using dtSystemIssues As New clsDtSystemIssues

                            ' Fill DataTable with query results.
                            daSystemIssues.Fill(dtSystemIssues)

                            If dtSystemIssues.Rows.Count > 0 Then
                                dr = DirectCast(dtSystemIssues.Rows(0), clsDrSystemIssues)
                            End If

                        End Using

                    End Using 'daSystemIssues

                End Using 'scCommand

                ' Close the connection.
                scConnection.Close()

            End Using 'scConnection

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataRow: Error retrieving data from table ""SystemIssues"": " & exp.Message, exp)

        End Try

        Return dr

    End Function

    ''' <summary>
    ''' Get exactly one record from the database
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngfldSystemIssuesID As Long) As clsDrSystemIssues

        Dim dr As clsDrSystemIssues = Nothing

        Try

            Dim strSql As String

            ' Select statement for loading the item.
            strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues] WHERE [fldSystemIssuesID] = @fldSystemIssuesID"

            ' Connect to the database and execute the query.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Define query command.
                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers BigInt from the Long argument, which matches the
                    ' explicit BigInt type used for the key in Update.
                    scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)

                    ' Prepare data adapter for data retrieval.
                    Using daSystemIssues As New SqlDataAdapter(scCommand)

                        Using dtSystemIssues As New clsDtSystemIssues

                            ' Fill DataTable with query results.
                            daSystemIssues.Fill(dtSystemIssues)

                            If dtSystemIssues.Rows.Count > 0 Then
                                dr = DirectCast(dtSystemIssues.Rows(0), clsDrSystemIssues)
                            End If

                        End Using

                    End Using 'daSystemIssues

                End Using 'scCommand

                ' Close the connection.
                scConnection.Close()

            End Using 'scConnection

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataRow: Error retrieving data from table ""SystemIssues"": " & exp.Message, exp)

        End Try

        Return dr

    End Function

    ''' <summary>
    ''' Retrieve records from database table SystemIssues.
    ''' </summary>
    ''' <remarks>
    ''' This function retrieves a set of records from the database.
    ''' </remarks>
    Friend Shared Function GetDataTable() As clsDtSystemIssues

        ' Returns every record, unsorted. An empty table means no records. Nothing is never
        ' returned, because any failure throws instead.
        Dim dtSystemIssues As clsDtSystemIssues

        Try

            Dim strSql As String

            ' Select statement for loading the item.
            strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"

            ' Connect to the database and execute the query.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Define query command.
                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Prepare data adapter for data retrieval.
                    Using daSystemIssues As New SqlDataAdapter(scCommand)

                        ' Create new DataTable.
                        dtSystemIssues = New clsDtSystemIssues

                        ' Fill DataTable with query results.
                        daSystemIssues.Fill(dtSystemIssues)

                    End Using 'daSystemIssues

                End Using 'scCommand

                ' Close the connection.
                scConnection.Close()

            End Using 'scConnection

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & exp.Message, exp)

        End Try

        ' Assigned only after the adapter is created. Any earlier failure throws, so this line
        ' never returns an unassigned table.
        Return dtSystemIssues

    End Function

    ''' <summary>
    ''' Retrieve records from database, sort in specified order.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtSystemIssues

        Dim dtSystemIssues As clsDtSystemIssues

        Try

            ' CheckOrderBy runs while the statement is built and before any connection is
            ' opened. Its ApplicationException is caught below and wrapped again, so the
            ' caller sees it as the InnerException.
            Dim strSql As String

            ' Select statement for loading the item.
            strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues] ORDER BY " & CheckOrderBy(strOrderBy)

            ' Connect to the database and execute the query.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Define query command.
                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Prepare data adapter for data retrieval.
                    Using daSystemIssues As New SqlDataAdapter(scCommand)

                        ' Create new DataTable.
                        dtSystemIssues = New clsDtSystemIssues

                        ' Fill DataTable with query results.
                        daSystemIssues.Fill(dtSystemIssues)

                    End Using 'daSystemIssues

                End Using 'scCommand

                ' Close the connection.
                scConnection.Close()

            End Using 'scConnection

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & exp.Message, exp)

        End Try

        Return dtSystemIssues


    End Function

    ''' <summary>
    ''' Get a set of records from the database given a set of rules (WHERE clause). The
    ''' rules are passed to this function as SqlParameter objects, e.g.
    ''' GetDataTable(New SqlParameter("@fldID", 1234)).
    ''' </summary>
    ''' <remarks>
    ''' Parameter naming is used to determine the field to be compared.
    ''' </remarks>
    ''' <param name="aspParams">
    ''' A set of 0 to infinity SqlParameter objects with parameter names set to
    ''' the names of corresponding columns in the database.
    ''' </param>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssues

        ' An empty parameter list returns the whole table rather than raising an error.
        ' Multiple conditions must all hold, and no matches gives an empty table.
        Dim dtSystemIssues As clsDtSystemIssues

        Try

            Dim sqlParam As SqlParameter
            Dim strSql As String

            ' Set up list of key/value pairs to transform into a WHERE clause.
            Dim lstWhere As New List(Of String)

            ' Select statement for loading the item.
            strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"

            ' Add lookup values as required to WHERE clause.
            For Each sqlParam In aspParams

                ' Parameter names must start with '@'.
                If Not sqlParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' Add a condition like "[fldID] = @fldID".
                lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)

            Next sqlParam

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Connect to the database and execute the query.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Define query command.
                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Add all User-passed search parameters to the query.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Prepare data adapter for data retrieval.
                    Using daSystemIssues As New SqlDataAdapter(scCommand)

                        ' Create new DataTable.
                        dtSystemIssues = New clsDtSystemIssues

                        ' Fill DataTable with query results.
                        daSystemIssues.Fill(dtSystemIssues)

                    End Using 'daSystemIssues

                End Using 'scCommand

                ' Close the connection.
                scConnection.Close()

            End Using 'scConnection

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & exp.Message, exp)

        End Try

        Return dtSystemIssues

    End Function

    ''' <summary>
    ''' Get a set of records from the database given a set of rules (WHERE clause), sort in specified
    ''' order. The rules are passed to this function as SqlParameter objects, e.g.
    ''' GetDataTableSort("[fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate]",
    ''' New SqlParameter("@fldID", 1234)).
    ''' </summary>
    ''' <remarks>
    ''' Parameter naming is used to determine the field to be compared.
    ''' </remarks>
    ''' <param name="aspParams">
    ''' A set of 0 to infinity SqlParameter objects with parameter names set to
    ''' the names of corresponding columns in the database.
    ''' </param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssues

        ' Equality filtering as in GetDataTable with parameters, followed by the checked ORDER
        ' BY. With no parameters, the whole table is returned in that order.
        Dim dtSystemIssues As clsDtSystemIssues

        Try

            Dim sqlParam As SqlParameter
            Dim strSql As String

            ' Set up list of key/value pairs to transform into a WHERE clause.
            Dim lstWhere As New List(Of String)

            ' Select statement for loading the item.
            strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"

            ' Add lookup values as required to WHERE clause.
            For Each sqlParam In aspParams

                ' Parameter names must start with '@'.
                If Not sqlParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' Add a condition like "[fldID] = @fldID".
                lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)

            Next sqlParam

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' ORDER BY must follow the WHERE clause, so it is appended last. The expression is
            ' checked before the connection opens, so a rejected one throws without a database
            ' round trip.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Connect to the database and execute the query.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Define query command.
                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Add all User-passed search parameters to the query.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Prepare data adapter for data retrieval.
                    Using daSystemIssues As New SqlDataAdapter(scCommand)

                        ' Create new DataTable.
                        dtSystemIssues = New clsDtSystemIssues

                        ' Fill DataTable with query results.
                        daSystemIssues.Fill(dtSystemIssues)

                    End Using 'daSystemIssues

                End Using 'scCommand

                ' Close the connection.
                scConnection.Close()

            End Using 'scConnection

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & exp.Message, exp)

        End Try

        Return dtSystemIssues

    End Function

    ''' <summary>
    ''' Get a set of records from the database given a set of rules (WHERE clause). The
    ''' rules are passed to this function as SqlParameter objects, e.g.
    ''' GetDataTableLike(New SqlParameter("@fldID", 1234)). If the 'Value' of the
    ''' parameter is a string, then the expression is treated as a 'LIKE' expression.
    ''' </summary>
    ''' <remarks>
    ''' Parameter naming is used to determine the field to be compared.
    ''' </remarks>
    ''' <param name="aspParams">
    ''' A set of 0 to infinity SqlParameter objects with parameter names set to
    ''' the names of corresponding columns in the database.
    ''' </param>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssues

        ' String values are matched with LIKE and everything else by equality, with all
        ' conditions joined by AND. An empty parameter list returns the whole table.
        Dim dtSystemIssues As clsDtSystemIssues

        Try

            Dim sqlParam As SqlParameter
            Dim strSql As String

            ' Set up list of key/value pairs to transform into a WHERE clause.
            Dim lstWhere As New List(Of String)

            ' Select statement for loading the item.
            strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"

            ' Add lookup values as required to WHERE clause.
            For Each sqlParam In aspParams

                ' Parameter names must start with '@'.
                If Not sqlParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' String values are treated as 'LIKE' expression. Any other type is treated as an equality.
                If TypeOf (sqlParam.Value) Is String Then
                    lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If

            Next sqlParam

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Connect to the database and execute the query.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Define query command.
                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Add all User-passed search parameters to the query.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Prepare data adapter for data retrieval.
                    Using daSystemIssues As New SqlDataAdapter(scCommand)

                        ' Create new DataTable.
                        dtSystemIssues = New clsDtSystemIssues

                        ' Fill DataTable with query results.
                        daSystemIssues.Fill(dtSystemIssues)

                    End Using 'daSystemIssues

                End Using 'scCommand

                ' Close the connection.
                scConnection.Close()

            End Using 'scConnection

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & exp.Message, exp)

        End Try

        Return dtSystemIssues

    End Function

    ''' <summary>
    ''' Get a set of records from the database given a set of rules (WHERE clause), and sort the results in
    ''' a specified order. The rules are passed to this function as SqlParameter objects, e.g.
    ''' GetDataTableLikeSort("[fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate]",
    ''' New SqlParameter("@fldID", 1234)). If the 'Value' of the
    ''' parameter is a string, then the expression is treated as a 'LIKE' expression.
    ''' </summary>
    ''' <remarks>
    ''' Parameter naming is used to determine the field to be compared.
    ''' </remarks>
    ''' <param name="aspParams">
    ''' A set of 0 to infinity SqlParameter objects with parameter names set to
    ''' the names of corresponding columns in the database.
    ''' </param>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssues

        ' Combines the LIKE filtering of GetDataTableLike with the checked ORDER BY, which is
        ' appended after the WHERE clause.
        Dim dtSystemIssues As clsDtSystemIssues

        Try

            Dim sqlParam As SqlParameter
            Dim strSql As String

            ' Set up list of key/value pairs to transform into a WHERE clause.
            Dim lstWhere As New List(Of String)

            ' Select statement for loading the item.
            strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues]"

            ' Add lookup values as required to WHERE clause.
            For Each sqlParam In aspParams

                ' Parameter names must start with '@'.
                If Not sqlParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)

                ' String values are treated as 'LIKE' expression. Any other type is treated as an equality.
                If TypeOf (sqlParam.Value) Is String Then
                    lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    lstWhere.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If

            Next sqlParam

            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Connect to the database and execute the query.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Define query command.
                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Add all User-passed search parameters to the query.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Prepare data adapter for data retrieval.
                    Using daSystemIssues As New SqlDataAdapter(scCommand)

                        ' Create new DataTable.
                        dtSystemIssues = New clsDtSystemIssues

                        ' Fill DataTable with query results.
                        daSystemIssues.Fill(dtSystemIssues)

                    End Using 'daSystemIssues

                End Using 'scCommand

                ' Close the connection.
                scConnection.Close()

            End Using 'scConnection

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & exp.Message, exp)

        End Try

        Return dtSystemIssues

    End Function

    ''' <summary>
    ''' Get the records with the given ID from the database.
    ''' </summary>
    ''' <param name="lngfldSystemIssuesID">
    ''' The ID of the record to retrieve.
    ''' </param>
    Friend Shared Function GetDataTable(ByVal lngfldSystemIssuesID As Long) As clsDtSystemIssues

        ' Returns a table rather than a single row, holding every record with this ID,
        ' possibly none. An ID with no record gives an empty table, not Nothing.
        Dim dtSystemIssues As clsDtSystemIssues

        Try

            Dim strSql As String

            ' Select statement for loading the item.
            strSql = "SELECT [fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate] FROM [SystemIssues] WHERE [fldSystemIssuesID] = @fldSystemIssuesID"

            ' Connect to the database and execute the query.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Define query command.
                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers BigInt from the Long argument, so the key is
                    ' compared with the same type that Update binds.
                    scCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)

                    ' Prepare data adapter for data retrieval.
                    Using daSystemIssues As New SqlDataAdapter(scCommand)

                        ' Create new DataTable.
                        dtSystemIssues = New clsDtSystemIssues

                        ' Fill DataTable with query results.
                        daSystemIssues.Fill(dtSystemIssues)

                    End Using 'daSystemIssues

                End Using 'scCommand

                ' Close the connection.
                scConnection.Close()

            End Using 'scConnection

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbSystemIssues.GetDataTable: Error retrieving data from table ""SystemIssues"": " & exp.Message, exp)

        End Try

        Return dtSystemIssues

    End Function

#End Region

#End Region

End Class
