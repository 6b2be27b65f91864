' Reads rows of the Group table (GroupID, GroupName, GroupActive) through a connection and
' transaction supplied by the caller, and returns them as a single row, a typed table or a typed
' dataset. Every method builds one SELECT text and may add a WHERE clause built from SqlParameter
' names and an ORDER BY that CheckedOrderBy has checked. It then runs the text through a
' SqlDataAdapter with a 15 second timeout. No state is shared between calls, and the caller owns
' the connection and transaction; nothing here commits or rolls back. Failures other than a thread
' abort come back wrapped in an ApplicationException, with the original as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbGroup

#Region "Select"


#Region "Get DataRow(s)"

    ''' <summary>
    ''' Returns the first Group row whose columns equal the given parameters, or Nothing when no row
    ''' matches. Each parameter name, without its '@', is used as the column name, so names must
    ''' match real columns. With no parameters no WHERE is added, and the first row of the whole
    ''' table is returned in whatever order the server gives.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrGroup
        ' Stays Nothing unless a row is found, so callers must test the result before using it.
        Dim drReturn As clsRalbetoDrGroup = Nothing

        Try
            Dim strSQL As String
            Dim lst As New List(Of String)

            strSQL = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            For Each param As SqlParameter In aspParams
                ' This check runs for each parameter because the column name is derived by
                ' stripping '@'. A name like "GroupID" would otherwise produce "[GroupID] =
                ' GroupID", which compares the column to itself. The exception is thrown inside
                ' Try, so callers receive it wrapped by the outer ApplicationException.
                If param.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                ' For example, a parameter "@GroupName" becomes "[GroupName] = @GroupName". Trim
                ' removes '@' from both ends of the name. The bracketed name goes into the SQL
                ' text, while the value travels only as a parameter.
                lst.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next
            ' Clauses are joined with AND, so @GroupName and @GroupActive give "WHERE [GroupName]
            ' = @GroupName AND [GroupActive] = @GroupActive". An empty list leaves the query
            ' unfiltered.
            If lst.Count > 0 Then strSQL &= " WHERE " & Join(lst.ToArray, " AND ")

            ' Passing stTransaction enlists the command in the caller's transaction. The
            ' connection must then already be open with that transaction. Nothing may be passed
            ' when no transaction is in use.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                ' The timeout is in seconds, half the SqlCommand default of 30; a slower query
                ' fails and is wrapped below.
                scCommand.CommandTimeout = 15
                ' AddRange attaches the caller's SqlParameter objects to this command, so the same
                ' instances cannot then be added to another command's parameter collection.
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdaptor As New SqlDataAdapter(scCommand)

                    Using s_dtGroup As New clsRalbetoDtGroup

                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards. An already open connection is left open.
                        daDataAdaptor.Fill(s_dtGroup)

                        If s_dtGroup.Rows.Count > 0 Then
                            ' Only the first row is kept and any further matches are dropped. The
                            ' row is taken before the Using block disposes the table.
                            drReturn = DirectCast(s_dtGroup.Rows(0), clsRalbetoDrGroup)
                        End If

                    End Using

                End Using

            End Using
        Catch ex As System.Threading.ThreadAbortException
            'Do not log this exception
            Throw
        Catch ex As Exception
            ' Any failure is wrapped here, including the missing-'@' check above. The original
            ' message is kept in the text and the original exception as InnerException.
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataRow: Error retrieving data from table ""Group"": " & ex.Message, ex)
        End Try

        ' This is still Nothing when the filled table was empty.
        Return drReturn

    End Function

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrGroup
        Dim drReturn As clsRalbetoDrGroup = Nothing

        Try
            Dim strSQL As String
            Dim lst As New List(Of String)

            strSQL = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            For Each param As SqlParameter In aspParams
                If param.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                ' The operator is chosen from the runtime type of Value. A String gets LIKE;
                ' anything else, including Nothing or DBNull, falls back to equality.
                If TypeOf param.Value Is String Then
                    lst.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
                Else
                    lst.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
                End If
            Next
            If lst.Count > 0 Then strSQL &= " WHERE " & Join(lst.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdaptor As New SqlDataAdapter(scCommand)

                    Using s_dtGroup As New clsRalbetoDtGroup

                        daDataAdaptor.Fill(s_dtGroup)

                        If s_dtGroup.Rows.Count > 0 Then
                            ' LIKE can match several rows. Which one comes first depends on the
                            ' order the server returns, because no ORDER BY is added.
                            drReturn = DirectCast(s_dtGroup.Rows(0), clsRalbetoDrGroup)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataRow: Error retrieving data from table ""Group"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Looks up a group by GroupID using a fixed WHERE clause, so no parameter name checking is
    ''' needed. It returns Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                                ByVal intGroupID As Integer) As clsRalbetoDrGroup

        Dim drReturn As clsRalbetoDrGroup = Nothing

        Try
            Dim strSQL As String

            strSQL = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]" & " WHERE [GroupID] = @GroupID"


            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                ' AddWithValue infers an int parameter type from the Integer argument.
                scCommand.Parameters.AddWithValue("@GroupID", intGroupID)

                Using daDataAdaptor As New SqlDataAdapter(scCommand)

                    Using s_dtGroup As New clsRalbetoDtGroup

                        daDataAdaptor.Fill(s_dtGroup)

                        If s_dtGroup.Rows.Count > 0 Then
                            drReturn = DirectCast(s_dtGroup.Rows(0), clsRalbetoDrGroup)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataRow: Error retrieving data from table ""Group"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function

#End Region

#Region "Get DataTable(s)"

    ''' <summary>
    ''' Returns every Group row in a new typed table, which the caller owns. When Group has no rows
    ''' an empty table comes back, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtGroup
        Dim dtReturn As clsRalbetoDtGroup

        Try
            Dim strSQL As String

            strSQL = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                Using daDataAdaptor As New SqlDataAdapter(scCommand)

                    ' The table is created inside the adapter block but, unlike the row methods,
                    ' is not disposed, because it is the return value.
                    dtReturn = New clsRalbetoDtGroup

                    daDataAdaptor.Fill(dtReturn)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Works like the unfiltered GetDataTable but sorted. strOrderBy enters the SQL text itself
    ''' after passing CheckedOrderBy, because ORDER BY cannot take column names as parameters.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtGroup
        Dim dtReturn As clsRalbetoDtGroup

        Try
            Dim strSQL As String

            ' CheckedOrderBy throws for a Nothing or malformed sort before any command is built,
            ' and that exception is wrapped like any other.
            strSQL = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] ORDER BY " & CheckedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                Using daDataAdaptor As New SqlDataAdapter(scCommand)

                    dtReturn = New clsRalbetoDtGroup

                    daDataAdaptor.Fill(dtReturn)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Applies the same equality filter as GetDataRow but returns all matching rows instead of only
    ''' the first. An empty parameter list returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                             ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtGroup
        Dim dtReturn As clsRalbetoDtGroup

        Try
            Dim strSQL As String
            Dim lst As New List(Of String)

            strSQL = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            For Each param As SqlParameter In aspParams
                If param.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                lst.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next
            If lst.Count > 0 Then strSQL &= " WHERE " & Join(lst.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdaptor As New SqlDataAdapter(scCommand)

                    dtReturn = New clsRalbetoDtGroup

                    daDataAdaptor.Fill(dtReturn)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Combines the equality filter with a checked sort.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                             ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtGroup
        Dim dtReturn As clsRalbetoDtGroup

        Try
            Dim strSQL As String
            Dim lst As New List(Of String)

            strSQL = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            For Each param As SqlParameter In aspParams
                If param.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                lst.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next
            If lst.Count > 0 Then strSQL &= " WHERE " & Join(lst.ToArray, " AND ")

            ' ORDER BY must follow the WHERE clause, so it is appended only after the filter is
            ' complete. For example, "@GroupActive" with "GroupName DESC" gives "... WHERE
            ' [GroupActive] = @GroupActive ORDER BY GroupName DESC".
            strSQL &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdaptor As New SqlDataAdapter(scCommand)

                    dtReturn = New clsRalbetoDtGroup

                    daDataAdaptor.Fill(dtReturn)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Applies the LIKE rule for strings and equality for other values, and returns every matching
    ''' row.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                                 ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtGroup
        Dim dtReturn As clsRalbetoDtGroup

        Try
            Dim strSQL As String
            Dim lst As New List(Of String)

            strSQL = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            For Each param As SqlParameter In aspParams
                If param.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                ' The operator is chosen per parameter from the value's runtime type, as in
                ' GetDataRowLike.
                If TypeOf param.Value Is String Then
                    lst.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
                Else
                    lst.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
                End If
            Next
            If lst.Count > 0 Then strSQL &= " WHERE " & Join(lst.ToArray, " AND ")


            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdaptor As New SqlDataAdapter(scCommand)

                    dtReturn = New clsRalbetoDtGroup

                    daDataAdaptor.Fill(dtReturn)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Combines the LIKE filter with a checked sort, building the clauses in the same order as the
    ''' other sorted methods.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                             ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtGroup
        Dim dtReturn As clsRalbetoDtGroup

        Try
            Dim strSQL As String
            Dim lst As New List(Of String)

            strSQL = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            For Each param As SqlParameter In aspParams
                If param.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                If TypeOf param.Value Is String Then
                    lst.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
                Else
                    lst.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
                End If
            Next
            If lst.Count > 0 Then strSQL &= " WHERE " & Join(lst.ToArray, " AND ")

            ' The sort is appended after the WHERE text, and an invalid sort throws before the
            ' command exists.
            strSQL &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdaptor As New SqlDataAdapter(scCommand)

                    dtReturn = New clsRalbetoDtGroup

                    daDataAdaptor.Fill(dtReturn)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' Returns a table with every row whose GroupID equals the argument; the table is empty when
    ''' none match.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                                ByVal intGroupID As Integer) As clsRalbetoDtGroup
        Dim dtReturn As clsRalbetoDtGroup

        Try
            Dim strSQL As String

            strSQL = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]" & " WHERE [GroupID] = @GroupID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@GroupID", intGroupID)

                Using daDataAdaptor As New SqlDataAdapter(scCommand)

                    dtReturn = New clsRalbetoDtGroup

                    daDataAdaptor.Fill(dtReturn)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

    ''' <summary>
    ''' The sort only changes the result when more than one row carries the same GroupID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                                ByVal intGroupID As Integer) As clsRalbetoDtGroup
        Dim dtReturn As clsRalbetoDtGroup

        Try
            Dim strSQL As String

            ' The fixed WHERE comes before the checked ORDER BY, which keeps the statement valid.
            strSQL = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]" & " WHERE [GroupID] = @GroupID ORDER BY " & CheckedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@GroupID", intGroupID)

                Using daDataAdaptor As New SqlDataAdapter(scCommand)

                    dtReturn = New clsRalbetoDtGroup

                    daDataAdaptor.Fill(dtReturn)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataTable: Error retrieving data from table ""Group"": " & ex.Message, ex)
        End Try

        Return dtReturn

    End Function

#End Region

#Region "Get DataSet(s)"

    ''' <summary>
    ''' Fills a new typed dataset with all Group rows; the caller owns the returned dataset.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsGroup
        Dim dsReturn As clsRalbetoDsGroup

        Try
            Dim strSQL As String

            strSQL = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                Using daDataAdaptor As New SqlDataAdapter(scCommand)

                    dsReturn = New clsRalbetoDsGroup

                    ' The source table name "Group" decides which DataTable in the dataset
                    ' receives the rows. Fill creates a table by that name if the dataset has
                    ' none.
                    daDataAdaptor.Fill(dsReturn, "Group")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Returns all rows in a dataset, sorted by a sort string that CheckedOrderBy has accepted.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsGroup
        Dim dsReturn As clsRalbetoDsGroup

        Try
            Dim strSQL As String

            strSQL = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] ORDER BY " & CheckedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15

                Using daDataAdaptor As New SqlDataAdapter(scCommand)

                    dsReturn = New clsRalbetoDsGroup

                    ' The rows land in the "Group" table in the order produced by the ORDER BY.
                    daDataAdaptor.Fill(dsReturn, "Group")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Uses the equality filter from the parameter names, but fills a dataset instead of a table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                             ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGroup
        Dim dsReturn As clsRalbetoDsGroup

        Try
            Dim strSQL As String
            Dim lst As New List(Of String)

            strSQL = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            For Each param As SqlParameter In aspParams
                If param.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                lst.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next
            ' With no parameters the dataset receives every row.
            If lst.Count > 0 Then strSQL &= " WHERE " & Join(lst.ToArray, " AND ")


            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdaptor As New SqlDataAdapter(scCommand)

                    dsReturn = New clsRalbetoDsGroup

                    daDataAdaptor.Fill(dsReturn, "Group")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Builds an equality filter followed by a checked sort, and fills a dataset.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                             ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGroup
        Dim dsReturn As clsRalbetoDsGroup

        Try
            Dim strSQL As String
            Dim lst As New List(Of String)

            strSQL = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            For Each param As SqlParameter In aspParams
                If param.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                lst.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next
            If lst.Count > 0 Then strSQL &= " WHERE " & Join(lst.ToArray, " AND ")

            ' The sort is added only after the WHERE text, as SQL requires.
            strSQL &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdaptor As New SqlDataAdapter(scCommand)

                    dsReturn = New clsRalbetoDsGroup

                    daDataAdaptor.Fill(dsReturn, "Group")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

    ''' <summary>
    ''' Applies the LIKE rule for string values and equality for other values, filling a dataset
    ''' with every match.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                             ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsGroup
        Dim dsReturn As clsRalbetoDsGroup

        Try
            Dim strSQL As String
            Dim lst As New List(Of String)

            strSQL = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"

            For Each param As SqlParameter In aspParams
                If param.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                ' String values such as "Pump%" use LIKE, while an Integer or Boolean value is
                ' compared with '='.
                If TypeOf param.Value Is String Then
                    lst.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
                Else
                    lst.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
                End If
            Next
            If lst.Count > 0 Then strSQL &= " WHERE " & Join(lst.ToArray, " AND ")


            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdaptor As New SqlDataAdapter(scCommand)

                    dsReturn = New clsRalbetoDsGroup

                    daDataAdaptor.Fill(dsReturn, "Group")

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            'Do not log this exception
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.GetDataSet: Error retrieving data from table ""Group"": " & ex.Message, ex)
        End Try

        Return dsReturn

    End Function

#End Region

#End Region

    'Accepts only column names with an optional ASC/DESC, separated by commas
    Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String
        ' The pattern accepts one or more comma-separated items. Each item is a name of word
        ' characters, optionally in brackets and optionally qualified by one dotted part, followed
        ' optionally by ASC or DESC in any case. For example, "[Group].[GroupName] desc, GroupID"
        ' passes, while "GroupName; DELETE" fails at the semicolon. Spaces inside a bracketed name
        ' also fail.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?\s*(,\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
        ' The accepted text is returned unchanged, brackets and spacing included, and is
        ' concatenated directly into the query.
        Return strOrderBy
    End Function

End Class
