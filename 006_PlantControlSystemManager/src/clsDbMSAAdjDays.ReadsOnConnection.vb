Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSAAdjDays

    ' *****************************************************************
    '  Function:    CheckOrderByClause
    '  Description: Returns the supplied sort clause when it holds only
    '               column names, brackets, commas, dots and spaces
    '               (so ASC and DESC are allowed).
    '               Throws an ArgumentException otherwise.
    ' *****************************************************************
    Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String
        ' OrElse keeps Nothing away from Regex.IsMatch. The pattern needs one or more column
        ' names, each with an optional ASC or DESC. "[fldMSAAdjDay] DESC, fldMSAAdjValue"
        ' passes, while an empty string, parentheses, quotes, a minus sign or a semicolon
        ' fail.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then
            ' Callers build their SQL inside their own Try, so their callers see this exception as
            ' the InnerException of an ApplicationException.
            Throw New ArgumentException("Invalid sort clause.", "strOrderBy")
        End If
        ' The clause comes back unchanged and is spliced verbatim after ORDER BY, so anything
        ' accepted above must also be valid sort syntax or the server rejects the statement when
        ' Fill runs.
        Return strOrderBy
    End Function

    ' *****************************************************************
    '  Function:    GetDataTableSort
    '  Description: Retrieves a filled DataTable object using a
    '               SqlCommand created from the supplied text command
    '               string and using the supplied SqlConnection.
    '               Throws an ApplicationException containing the
    '               tablename, method name and original exception.
    ' *****************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intfldMSAAdjDay As Integer) As clsDtMSAAdjDays
        Try
            ' The sort clause is checked while this string is built, so a rejected clause stops
            ' the call before any command exists.
            Dim strSQL As String = "SELECT " & _
                                        "[fldMSAAdjDay], " & _
                                        "[fldMSAAdjValue] " & _
                                    "FROM [MSAAdjDays] " & _
                                    "WHERE [fldMSAAdjDay] = @fldMSAAdjDay " & _
                                    "ORDER BY " & CheckOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds. A longer query fails with a SqlException, which the
                ' catch below wraps.
                scCommand.CommandTimeout = 30
                ' AddWithValue on an Integer gives an Int parameter, so the day compares as a
                ' number.
                scCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtMSAAdjDays As New clsDtMSAAdjDays
                    ' Fill opens the connection if it is closed and closes it again afterwards. An
                    ' already open connection is left open.
                    sdaAdapter.Fill(dtMSAAdjDays)
                    Return dtMSAAdjDays
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged rather than turned into an
            ' ApplicationException.
            Throw
        Catch excError As Exception
            ' Any other failure, including a rejected sort clause, reaches the caller as an
            ' ApplicationException with the original as InnerException.
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & excError.Message, excError)
        End Try
    End Function

    ' *****************************************************************
    '  Function:    GetDataSet
    '  Description: Retrieves a filled DataSet object using a
    '               SqlCommand created from the supplied text command
    '               string and using the supplied SqlConnection.
    '               Throws an ApplicationException containing the
    '               tablename, method name and original exception.
    ' *****************************************************************
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsMSAAdjDays
        Try
            ' There is no WHERE and no ORDER BY, so every row comes back in whatever order the
            ' server returns it.
            Dim strSQL As String = "SELECT " & _
                                        "[fldMSAAdjDay], " & _
                                        "[fldMSAAdjValue] " & _
                                    "FROM [MSAAdjDays]"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAAdjDays As New clsDsMSAAdjDays
                    ' Rows go into the dataset table named "MSAAdjDays". Fill adds a table of that
                    ' name if the dataset has none.
                    sdaAdapter.Fill(dsMSAAdjDays, "MSAAdjDays")
                    Return dsMSAAdjDays
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & excError.Message, excError)
        End Try
    End Function

    ' *****************************************************************
    '  Function:    GetDataSetSort
    '  Description: Retrieves a filled DataSet object using a
    '               SqlCommand created from the supplied text command
    '               string and using the supplied SqlConnection.
    '               Throws an ApplicationException containing the
    '               tablename, method name and original exception.
    ' *****************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsMSAAdjDays
        Try
            ' The sort clause is checked while this string is built, before any command is
            ' created.
            Dim strSQL As String = "SELECT " & _
                                        "[fldMSAAdjDay], " & _
                                        "[fldMSAAdjValue] " & _
                                    "FROM [MSAAdjDays] " & _
                                    "ORDER BY " & CheckOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAAdjDays As New clsDsMSAAdjDays
                    sdaAdapter.Fill(dsMSAAdjDays, "MSAAdjDays")
                    Return dsMSAAdjDays
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & excError.Message, excError)
        End Try
    End Function

    ' *****************************************************************
    '  Function:    GetDataSet
    '  Description: Retrieves a filled DataSet object using a
    '               SqlCommand created from the supplied text command
    '               string and using the supplied SqlConnection.
    '               Throws an ApplicationException containing the
    '               tablename, method name and original exception.
    ' *****************************************************************
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAAdjDays
        Try
            Dim spParam As SqlParameter
            Dim lstConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                        "[fldMSAAdjDay], " & _
                                        "[fldMSAAdjValue] " & _
                                    "FROM [MSAAdjDays]"
            ' Each parameter becomes one equality condition on the column named after it.
            ' "@fldMSAAdjDay" yields "[fldMSAAdjDay] = @fldMSAAdjDay", so every parameter name
            ' without its '@' must be a column of MSAAdjDays.
            For Each spParam In aspParams
                ' A Nothing element fails here on ParameterName and is wrapped by the catch below
                ' like any other error.
                If spParam.ParameterName.StartsWith("@") Then
                    ' Trim removes '@' from both ends of the name, so "@fldMSAAdjDay" becomes
                    ' "fldMSAAdjDay".
                    lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                Else
                    ' This is thrown inside the Try, so the caller receives it as the
                    ' InnerException of the wrapping ApplicationException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the query has no WHERE and returns every row.
            If lstConditions.Count > 0 Then
                ' Conditions are joined with AND, so a row must match every parameter. Two
                ' parameters give "WHERE [a] = @a AND [b] = @b".
                strSQL = strSQL & " WHERE " & Join(lstConditions.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' SqlClient binds parameters by name, so the order of aspParams need not follow
                ' the order of the conditions. A SqlParameter can belong to only one command's
                ' collection at a time, and adding one that another command still holds throws.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAAdjDays As New clsDsMSAAdjDays
                    sdaAdapter.Fill(dsMSAAdjDays, "MSAAdjDays")
                    Return dsMSAAdjDays
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & excError.Message, excError)
        End Try
    End Function

    ' *****************************************************************
    '  Function:    GetDataSetSort
    '  Description: Retrieves a filled DataSet object using a
    '               SqlCommand created from the supplied text command
    '               string and using the supplied SqlConnection.
    '               Throws an ApplicationException containing the
    '               tablename, method name and original exception.
    ' *****************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAAdjDays
        Try
            Dim spParam As SqlParameter
            Dim lstConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                        "[fldMSAAdjDay], " & _
                                        "[fldMSAAdjValue] " & _
                                    "FROM [MSAAdjDays]"
            ' Each parameter adds an equality condition on the column named after it, as in
            ' GetDataSet.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") Then
                    lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE, and the result is the whole table, sorted.
            If lstConditions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstConditions.ToArray(), " AND ")
            End If
            ' ORDER BY must follow WHERE, so the sort clause is appended only after the conditions
            ' are in place.
            strSQL = strSQL & " ORDER BY " & CheckOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Parameters bind by name, so their order in aspParams does not matter.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAAdjDays As New clsDsMSAAdjDays
                    sdaAdapter.Fill(dsMSAAdjDays, "MSAAdjDays")
                    Return dsMSAAdjDays
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & excError.Message, excError)
        End Try
    End Function

    ' *****************************************************************
    '  Function:    GetDataSetLike
    '  Description: Retrieves a filled DataSet object using a
    '               SqlCommand created from the supplied text command
    '               string and using the supplied SqlConnection.
    '               Throws an ApplicationException containing the
    '               tablename, method name and original exception.
    ' *****************************************************************
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAAdjDays
        Try
            Dim spParam As SqlParameter
            Dim lstConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                        "[fldMSAAdjDay], " & _
                                        "[fldMSAAdjValue] " & _
                                    "FROM [MSAAdjDays]"
            ' Each parameter adds one condition on the column named after it. The value's type
            ' decides whether LIKE or equality is used.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") Then
                    ' String values are compared with LIKE, so the caller puts any wildcards in
                    ' the value. A value of "1%" matches entries starting with 1.
                    If TypeOf spParam.Value Is String Then
                        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Every other value, including Nothing and DBNull, is compared with
                        ' equality.
                        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                    End If
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the query returns every row.
            If lstConditions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstConditions.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAAdjDays As New clsDsMSAAdjDays
                    sdaAdapter.Fill(dsMSAAdjDays, "MSAAdjDays")
                    Return dsMSAAdjDays
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & excError.Message, excError)
        End Try
    End Function

    ' *****************************************************************
    '  Function:    GetDataSetLikeSort
    '  Description: Retrieves a filled DataSet object using a
    '               SqlCommand created from the supplied text command
    '               string and using the supplied SqlConnection.
    '               Throws an ApplicationException containing the
    '               tablename, method name and original exception.
    ' *****************************************************************
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAAdjDays
        Try
            Dim spParam As SqlParameter
            Dim lstConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                        "[fldMSAAdjDay], " & _
                                        "[fldMSAAdjValue] " & _
                                    "FROM [MSAAdjDays]"
            ' String values use LIKE and all other values use equality, as in GetDataSetLike.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") Then
                    If TypeOf spParam.Value Is String Then
                        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                    End If
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next
            If lstConditions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstConditions.ToArray(), " AND ")
            End If
            ' ORDER BY is appended after the conditions because it must follow WHERE.
            strSQL = strSQL & " ORDER BY " & CheckOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAAdjDays As New clsDsMSAAdjDays
                    sdaAdapter.Fill(dsMSAAdjDays, "MSAAdjDays")
                    Return dsMSAAdjDays
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & excError.Message, excError)
        End Try
    End Function

    ' *****************************************************************
    '  Function:    GetDataSet
    '  Description: Retrieves a filled DataSet object using a
    '               SqlCommand created from the supplied text command
    '               string and using the supplied SqlConnection.
    '               Throws an ApplicationException containing the
    '               tablename, method name and original exception.
    ' *****************************************************************
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intfldMSAAdjDay As Integer) As clsDsMSAAdjDays
        Try
            ' Only rows with the given day are returned. The dataset table is empty when no row
            ' has that day.
            Dim strSQL As String = "SELECT " & _
                                        "[fldMSAAdjDay], " & _
                                        "[fldMSAAdjValue] " & _
                                    "FROM [MSAAdjDays] " & _
                                    "WHERE [fldMSAAdjDay] = @fldMSAAdjDay"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAAdjDays As New clsDsMSAAdjDays
                    sdaAdapter.Fill(dsMSAAdjDays, "MSAAdjDays")
                    Return dsMSAAdjDays
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & excError.Message, excError)
        End Try
    End Function

    ' *****************************************************************
    '  Function:    GetDataSetSort
    '  Description: Retrieves a filled DataSet object using a
    '               SqlCommand created from the supplied text command
    '               string and using the supplied SqlConnection.
    '               Throws an ApplicationException containing the
    '               tablename, method name and original exception.
    ' *****************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intfldMSAAdjDay As Integer) As clsDsMSAAdjDays
        Try
            ' The sort clause is checked while this string is built. The WHERE comes before ORDER
            ' BY as the syntax requires.
            Dim strSQL As String = "SELECT " & _
                                        "[fldMSAAdjDay], " & _
                                        "[fldMSAAdjValue] " & _
                                    "FROM [MSAAdjDays] " & _
                                    "WHERE [fldMSAAdjDay] = @fldMSAAdjDay " & _
                                    "ORDER BY " & CheckOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The Integer is sent as an Int parameter.
                scCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAAdjDays As New clsDsMSAAdjDays
                    sdaAdapter.Fill(dsMSAAdjDays, "MSAAdjDays")
                    Return dsMSAAdjDays
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & excError.Message, excError)
        End Try
    End Function

    ' *****************************************************************
    '  Function:    GetRecord
    '  Description: Retrieves a filled TypedDataSet object using a
    '               SqlCommand created from the supplied text command
    '               string and using the supplied SqlConnection.
    '               Throws an ApplicationException containing the
    '               tablename, method name and original exception.
    ' *****************************************************************
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intfldMSAAdjDay As Integer) As clsDsMSAAdjDays
        Try
            ' The query and filling are the same as GetDataSet by day. Only the method name in the
            ' wrapped error differs.
            Dim strSQL As String = "SELECT " & _
                                        "[fldMSAAdjDay], " & _
                                        "[fldMSAAdjValue] " & _
                                    "FROM [MSAAdjDays] " & _
                                    "WHERE [fldMSAAdjDay] = @fldMSAAdjDay"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAAdjDays As New clsDsMSAAdjDays
                    sdaAdapter.Fill(dsMSAAdjDays, "MSAAdjDays")
                    Return dsMSAAdjDays
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            ' The message names GetRecord, which tells the two kinds of lookup apart in logs.
            Throw New ApplicationException("clsDbMSAAdjDays.GetRecord: Error retrieving data from table ""MSAAdjDays"": " & excError.Message, excError)
        End Try
    End Function

    ' *****************************************************************
    '  Function:    GetRecord
    '  Description: Retrieves a filled TypedDataSet object using a
    '               SqlCommand created from the supplied text command
    '               string and using the supplied SqlConnection.
    '               Throws an ApplicationException containing the
    '               tablename, method name and original exception.
    ' *****************************************************************
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAAdjDays
        Try
            Dim spParam As SqlParameter
            Dim lstConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                        "[fldMSAAdjDay], " & _
                                        "[fldMSAAdjValue] " & _
                                    "FROM [MSAAdjDays]"
            ' Each parameter adds an equality condition on the column named after it. With no
            ' parameters every row is returned.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") Then
                    lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next
            If lstConditions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstConditions.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAAdjDays As New clsDsMSAAdjDays
                    sdaAdapter.Fill(dsMSAAdjDays, "MSAAdjDays")
                    Return dsMSAAdjDays
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetRecord: Error retrieving data from table ""MSAAdjDays"": " & excError.Message, excError)
        End Try
    End Function

    ' *****************************************************************
    '  Function:    GetRecordLike
    '  Description: Retrieves a filled TypedDataSet object using a
    '               SqlCommand created from the supplied text command
    '               string and using the supplied SqlConnection.
    '               Throws an ApplicationException containing the
    '               tablename, method name and original exception.
    ' *****************************************************************
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAAdjDays
        Try
            Dim spParam As SqlParameter
            Dim lstConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                        "[fldMSAAdjDay], " & _
                                        "[fldMSAAdjValue] " & _
                                    "FROM [MSAAdjDays]"
            ' String values use LIKE, with wildcards supplied in the value, and all other values
            ' use equality.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") Then
                    If TypeOf spParam.Value Is String Then
                        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                    End If
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next
            ' Without parameters there is no WHERE, so the whole table is returned.
            If lstConditions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstConditions.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsMSAAdjDays As New clsDsMSAAdjDays
                    sdaAdapter.Fill(dsMSAAdjDays, "MSAAdjDays")
                    Return dsMSAAdjDays
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetRecord: Error retrieving data from table ""MSAAdjDays"": " & excError.Message, excError)
        End Try
    End Function

    ' *****************************************************************
    '  Function:    GetDataRow
    '  Description: Retrieves a filled DataRow object using a
    '               SqlCommand created from the supplied text command
    '               string and using the supplied SqlConnection.
    '               It uses the supplied transaction object to set
    '               the command to be part of that transaction.
    '               Throws an ApplicationException containing the
    '               tablename, method name and original exception.
    ' *****************************************************************
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrMSAAdjDays
        ' This stays Nothing when the query returns no rows, which tells the caller that nothing
        ' was found.
        Dim drMSAAdjDays As clsDrMSAAdjDays = Nothing
        Try
            Dim strSQL As String = "SELECT " & _
                                        "[fldMSAAdjDay], " & _
                                        "[fldMSAAdjValue] " & _
                                   "FROM [MSAAdjDays]"
            ' A command on a connection with a pending local transaction must carry that
            ' transaction, or SqlClient refuses to run it. Reading through the transaction also
            ' shows its uncommitted changes. stTransaction may be Nothing when the connection has
            ' no open transaction.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtMSAAdjDays As New clsDtMSAAdjDays
                        ' Rows go straight into a typed table rather than a dataset, and only the
                        ' first row is kept.
                        sdaAdapter.Fill(dtMSAAdjDays)
                        ' There is no WHERE and no ORDER BY, so the server decides which row of
                        ' the table comes first.
                        If dtMSAAdjDays.Rows.Count > 0 Then
                            drMSAAdjDays = dtMSAAdjDays.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataRow: Error retrieving data from table ""MSAAdjDays"": " & excError.Message, excError)
        End Try
        ' The return sits outside the Try, so Nothing is returned on an empty result and errors
        ' always surface as ApplicationException.
        Return drMSAAdjDays
    End Function

    ' *****************************************************************
    '  Function:    GetDataRow
    '  Description: Retrieves a filled DataRow object using a
    '               SqlCommand created from the supplied text command
    '               string and using the supplied SqlConnection.
    '               It uses the supplied transaction object to set
    '               the command to be part of that transaction.
    '               Throws an ApplicationException containing the
    '               tablename, method name and original exception.
    ' *****************************************************************
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrMSAAdjDays
        Dim drMSAAdjDays As clsDrMSAAdjDays = Nothing
        Try
            Dim spParam As SqlParameter
            Dim lstConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                        "[fldMSAAdjDay], " & _
                                        "[fldMSAAdjValue] " & _
                                   "FROM [MSAAdjDays]"
            ' Each parameter adds an equality condition on the column named after it. With no
            ' parameters every row qualifies.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") Then
                    lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next
            If lstConditions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstConditions.ToArray(), " AND ")
            End If
            ' The transaction must be the one pending on scConnection, if any, or execution fails.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Parameters bind by name. Each may belong to only one command's collection at a
                ' time.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtMSAAdjDays As New clsDtMSAAdjDays
                        sdaAdapter.Fill(dtMSAAdjDays)
                        ' When several rows match, only the first is returned and the rest are
                        ' dropped. Nothing is returned when none match.
                        If dtMSAAdjDays.Rows.Count > 0 Then
                            drMSAAdjDays = dtMSAAdjDays.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataRow: Error retrieving data from table ""MSAAdjDays"": " & excError.Message, excError)
        End Try
        Return drMSAAdjDays
    End Function

    ' *****************************************************************
    '  Function:    GetDataRowLike
    '  Description: Retrieves a filled DataRow object using a
    '               SqlCommand created from the supplied text command
    '               string and using the supplied SqlConnection.
    '               It uses the supplied transaction object to set
    '               the command to be part of that transaction.
    '               Throws an ApplicationException containing the
    '               tablename, method name and original exception.
    ' *****************************************************************
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrMSAAdjDays
        Dim drMSAAdjDays As clsDrMSAAdjDays = Nothing
        Try
            Dim spParam As SqlParameter
            Dim lstConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                        "[fldMSAAdjDay], " & _
                                        "[fldMSAAdjValue] " & _
                                   "FROM [MSAAdjDays]"
            ' String values are matched with LIKE, using wildcards from the value. Other values,
            ' including Nothing, use equality.
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") Then
                    If TypeOf spParam.Value Is String Then
                        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                    End If
                Else
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
            Next
            If lstConditions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstConditions.ToArray(), " AND ")
            End If
            ' The command runs inside stTransaction so that it can read rows the transaction has
            ' changed but not committed.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtMSAAdjDays As New clsDtMSAAdjDays
                        sdaAdapter.Fill(dtMSAAdjDays)
                        ' With a pattern more than one row can match. Only the first, in server
                        ' order, is kept.
                        If dtMSAAdjDays.Rows.Count > 0 Then
                            drMSAAdjDays = dtMSAAdjDays.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataRow: Error retrieving data from table ""MSAAdjDays"": " & excError.Message, excError)
        End Try
        Return drMSAAdjDays
    End Function

    ' *****************************************************************
    '  Function:    GetDataRow
    '  Description: Retrieves a filled DataRow object using a
    '               SqlCommand created from the supplied text command
    '               string and using the supplied SqlConnection.
    '               It uses the supplied transaction object to set
    '               the command to be part of that transaction.
    '               Throws an ApplicationException containing the
    '               tablename, method name and original exception.
    ' *****************************************************************
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldMSAAdjDay As Integer) As clsDrMSAAdjDays
        Dim drMSAAdjDays As clsDrMSAAdjDays = Nothing
        Try
            ' Only rows with the given day are read. The first of them, if any, is returned.
            Dim strSQL As String = "SELECT " & _
                                        "[fldMSAAdjDay], " & _
                                        "[fldMSAAdjValue] " & _
                                   "FROM [MSAAdjDays] " & _
                                   "WHERE [fldMSAAdjDay] = @fldMSAAdjDay"
            ' The transaction must be the one pending on scConnection, or Nothing when there is
            ' none.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The Integer is sent as an Int parameter, so the day compares as a number.
                scCommand.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtMSAAdjDays As New clsDtMSAAdjDays
                        sdaAdapter.Fill(dtMSAAdjDays)
                        ' An unknown day leaves the table empty, and the method then returns
                        ' Nothing.
                        If dtMSAAdjDays.Rows.Count > 0 Then
                            drMSAAdjDays = dtMSAAdjDays.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataRow: Error retrieving data from table ""MSAAdjDays"": " & excError.Message, excError)
        End Try
        Return drMSAAdjDays
    End Function

End Class
