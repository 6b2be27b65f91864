' Reads rows of the ReturnTemplates table (its ReturnTemplateID and ReturnTemplateText columns)
' through a caller-supplied SqlConnection, returning either a clsRalbetoDtReturnTemplates table or
' a clsRalbetoDsReturnTemplates set. Each reader builds one SELECT string and may add a WHERE
' clause, built either from caller parameters or from a single ID, and may add an ORDER BY clause
' that must first pass CheckOrderBy. It then fills the result through a SqlDataAdapter with a
' 15-second command timeout. The Like variants differ only in comparing string-valued parameters
' with LIKE instead of =. No state is shared between calls: each reader creates and disposes its
' own command and adapter, and wraps any failure except a thread abort in an ApplicationException
' that keeps the original as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbReturnTemplates

#Region "Get Data Methods"
    ' Allow only known columns with an optional sort direction in an ORDER BY clause
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' The clause is returned unchanged once every comma-separated item has passed, so callers
        ' splice exactly the checked text into the SQL. Column names cannot be sent as a
        ' SqlParameter, which is why the sort text is limited to a fixed pattern instead.
        Dim strItem As String
        ' Split on commas gives one item per sort key: "ReturnTemplateText DESC, ReturnTemplateID"
        ' gives "ReturnTemplateText DESC" and " ReturnTemplateID". An empty string or a trailing
        ' comma gives an empty item, which fails the pattern below because a column name is
        ' required.
        For Each strItem In Split(strOrderBy, ",")
            ' An item may have surrounding whitespace, an optional table prefix, either of the two
            ' column names, and an optional ASC or DESC. Brackets are optional and case is
            ' ignored. "[ReturnTemplates].[ReturnTemplateID] asc" passes, while a column number
            ' such as "1", an expression or any other column name fails.
            If Not Regex.IsMatch(strItem, "^\s*(\[?ReturnTemplates\]?\.)?\[?(ReturnTemplateID|ReturnTemplateText)\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                ' The first failing item stops the check, and the message quotes the whole
                ' original clause. Every caller reaches this inside its own Try, so the caller
                ' receives it wrapped in that method's ApplicationException.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        Return strOrderBy
    End Function

    ' Retrieve the entire table as a DataTable object
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtReturnTemplates
        ' Reads the whole table in a validated order. CheckOrderBy runs inside this Try while the
        ' SQL string is built, so a rejected clause throws before any command is created or sent.
        Try
            Dim strSQL As String = "SELECT " & _
                                   "[ReturnTemplateID], " & _
                                   "[ReturnTemplateText] " & _
                                   "FROM [ReturnTemplates] " & _
                                   "ORDER BY " & CheckOrderBy(strOrderBy)
            ' The command runs on the caller's connection. SqlDataAdapter.Fill opens a closed
            ' connection and closes it again afterwards, but leaves an already open connection
            ' open, so the caller keeps control of the connection state.
            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                ' CommandTimeout is in seconds. A query running longer than 15 seconds fails with
                ' a SqlException, which the Catch below wraps.
                sqlCmd.CommandTimeout = 15
                Using sdAdapter As New SqlDataAdapter(sqlCmd)
                    ' Assigning to the function name sets the return value before Fill runs. If
                    ' Fill throws, the Catch throws in turn, so the caller never receives a partly
                    ' filled table.
                    GetDataTableSort = New clsRalbetoDtReturnTemplates
                    ' A table with no rows gives an empty result, not Nothing.
                    sdAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exERR As System.Threading.ThreadAbortException
            ' A thread abort is passed on as it is, with its stack trace, instead of being turned
            ' into a data-access error.
            Throw
        Catch exERR As Exception
            ' Every other failure, including a rejected sort clause or a SqlException, becomes one
            ' ApplicationException that adds the table name and keeps the original as
            ' InnerException. Every DataTable reader uses this same "GetDataTable" prefix, so the
            ' stack trace shows which overload failed.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & exERR.Message, exERR)
        End Try
    End Function

    ' Retrieve records from the table as a DataTable object using the supplied parameters as selection criteria
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtReturnTemplates
        ' Each SqlParameter also serves as a filter: its name without the "@" is used as the
        ' column. New SqlParameter("@ReturnTemplateID", 7) therefore gives "WHERE
        ' [ReturnTemplateID] = @ReturnTemplateID". Called with no parameters, this overload reads
        ' the whole table.
        Try
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                   "[ReturnTemplateID], " & _
                                   "[ReturnTemplateText] " & _
                                   "FROM [ReturnTemplates]"


            ' Add the params provided in the method call to the query (if any)
            For Each aspParam In aspParams
                ' Without this check, a name such as "ReturnTemplateID" would give
                ' "[ReturnTemplateID] = ReturnTemplateID". That compares the column with itself,
                ' matches every non-null row and ignores the value.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Trim("@"c) removes "@" from both ends of the name, and the result is used as a
                ' bracketed column name. The name is not checked against the table, so an unknown
                ' column fails at the server and is wrapped below.
                aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If aList.Count > 0 Then
                ' Conditions are joined with AND, so each extra parameter narrows the result. Two
                ' parameters give "WHERE [ReturnTemplateID] = @ReturnTemplateID AND
                ' [ReturnTemplateText] = @ReturnTemplateText". With an empty array no WHERE is
                ' added.
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15
                ' AddRange attaches the caller's own SqlParameter objects to this command. ADO.NET
                ' rejects a SqlParameter that already belongs to another command's collection, so
                ' pass parameter objects that are not attached elsewhere.
                sqlCmd.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataTable = New clsRalbetoDtReturnTemplates
                    ' Fill runs only after all names have been checked and the command holds every
                    ' parameter named in the WHERE text.
                    sdAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exERR As System.Threading.ThreadAbortException
            Throw
        Catch exERR As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & exERR.Message, exERR)
        End Try
    End Function

    ' Retrieve records from the table as a DataTable object using the supplied parameters as selection criteria
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtReturnTemplates
        ' Builds the same equality filter as the unsorted parameter overload, then adds a
        ' validated ORDER BY. SQL requires WHERE before ORDER BY, so the sort text must be added
        ' after the filter.
        Try
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                   "[ReturnTemplateID], " & _
                                   "[ReturnTemplateText] " & _
                                   "FROM [ReturnTemplates]"

            ' Add the params provided in the method call to the query (if any)
            For Each aspParam In aspParams
                ' A missing "@" is detected here, before CheckOrderBy runs. A call with both a bad
                ' name and a bad sort clause therefore reports the parameter name.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' With an empty parameter array, the query is the whole table in the given order, the
            ' same as the two-argument GetDataTableSort. When no parameters are passed, VB
            ' overload rules prefer that overload, the one without ParamArray.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15
                sqlCmd.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataTableSort = New clsRalbetoDtReturnTemplates
                    sdAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exERR As System.Threading.ThreadAbortException
            Throw
        Catch exERR As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & exERR.Message, exERR)
        End Try
    End Function

    ' Retrieve records from the table as a DataTable object using the supplied parameters as selection criteria with alpha=like else equality
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtReturnTemplates
        ' Builds the same AND-joined filter as GetDataTable, but picks the operator for each
        ' parameter from the runtime type of its Value.
        Try
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                   "[ReturnTemplateID], " & _
                                   "[ReturnTemplateText] " & _
                                   "FROM [ReturnTemplates]"

            ' Add the params provided in the method call to the query (if any)
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Only a String Value gets LIKE, so the caller supplies any wildcards. "Return%"
                ' matches every text starting with "Return", while a string without % or _ works
                ' like equality. An Integer, DBNull or unset Value (Nothing is not a String) takes
                ' the = branch.
                If TypeOf (aspParam.Value) Is String Then
                    ' The test looks only at Value and not at SqlDbType. A string Value with "%"
                    ' or "_" in it is therefore treated as a pattern, not as literal text.
                    aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15
                sqlCmd.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlDataAdapter(sqlCmd)
                    ' The result type is the same as the exact-match readers, so callers can
                    ' switch between them without changing how they read rows.
                    GetDataTableLike = New clsRalbetoDtReturnTemplates
                    sdAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch exERR As System.Threading.ThreadAbortException
            Throw
        Catch exERR As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & exERR.Message, exERR)
        End Try
    End Function

    ' Retrieve records from the table as a DataTable object using the supplied parameters as selection criteria with alpha=like else equality
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtReturnTemplates
        ' Combines the LIKE-or-equality filter with a validated sort. ("ReturnTemplateText", conn,
        ' New SqlParameter("@ReturnTemplateText", "A%")) gives "... FROM [ReturnTemplates] WHERE
        ' [ReturnTemplateText] LIKE @ReturnTemplateText ORDER BY ReturnTemplateText".
        Try
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                   "[ReturnTemplateID], " & _
                                   "[ReturnTemplateText] " & _
                                   "FROM [ReturnTemplates]"

            ' Add the params provided in the method call to the query (if any)
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf (aspParam.Value) Is String Then
                    aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' The sort is added only after the last condition, so it applies to the filtered rows.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15
                sqlCmd.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataTableLikeSort = New clsRalbetoDtReturnTemplates
                    ' Both the LIKE text and the sort clause have been built by this point, so an
                    ' unknown column or an invalid pattern can only fail at the server. The Catch
                    ' below wraps that failure.
                    sdAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch exERR As System.Threading.ThreadAbortException
            Throw
        Catch exERR As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & exERR.Message, exERR)
        End Try
    End Function

    ' Retrieve a single record (for the provided primary key) as a DataTable object
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intReturnTemplateID As Integer) As clsRalbetoDtReturnTemplates
        ' The ID always goes to the server as a parameter value and is never spliced into the
        ' text. Passing one Integer after the connection selects this overload over the ParamArray
        ' one, because an Integer is not a SqlParameter.
        Try
            Dim strSQL As String = "SELECT " & _
                                   "[ReturnTemplateID], " & _
                                   "[ReturnTemplateText] " & _
                                   "FROM [ReturnTemplates] " & _
                                   "WHERE [ReturnTemplateID] = @ReturnTemplateID"
            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument. An ID with no
                ' matching row gives an empty table rather than an error, so callers must check
                ' the row count.
                sqlCmd.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                Using sdAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataTable = New clsRalbetoDtReturnTemplates
                    sdAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exERR As System.Threading.ThreadAbortException
            Throw
        Catch exERR As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & exERR.Message, exERR)
        End Try
    End Function

    ' Retrieve a single record (for the provided primary key) as a DataTable object
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intReturnTemplateID As Integer) As clsRalbetoDtReturnTemplates
        ' Same single-ID lookup as the DataTable key overload, with a validated ORDER BY added
        ' after the WHERE clause. The sort clause is checked while the string is built, so a bad
        ' clause fails before the command exists.
        Try
            Dim strSQL As String = "SELECT " & _
                                   "[ReturnTemplateID], " & _
                                   "[ReturnTemplateText] " & _
                                   "FROM [ReturnTemplates] " & _
                                   "WHERE [ReturnTemplateID] = @ReturnTemplateID" & _
                                   " ORDER BY " & CheckOrderBy(strOrderBy)
            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15
                ' The parameter name here must match "@ReturnTemplateID" in the WHERE text above,
                ' or the server reports an undeclared variable.
                sqlCmd.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                Using sdAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataTableSort = New clsRalbetoDtReturnTemplates
                    sdAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exERR As System.Threading.ThreadAbortException
            Throw
        Catch exERR As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataTable: Error retrieving data from table ""ReturnTemplates"": " & exERR.Message, exERR)
        End Try
    End Function

    ' Retrieve the entire table as a DataSet object
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsReturnTemplates
        ' The DataSet readers fill a table named "ReturnTemplates" inside the returned
        ' clsRalbetoDsReturnTemplates. Fill creates that table if the set has none by that name,
        ' and otherwise loads rows into the existing one, so code reading the result must use this
        ' exact name.
        Try
            Dim strSQL As String = "SELECT " & _
                                   "[ReturnTemplateID], " & _
                                   "[ReturnTemplateText] " & _
                                   "FROM [ReturnTemplates]"
            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15
                Using sdAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataSet = New clsRalbetoDsReturnTemplates
                    sdAdapter.Fill(GetDataSet, "ReturnTemplates")
                End Using
            End Using
        Catch exERR As System.Threading.ThreadAbortException
            Throw
        Catch exERR As Exception
            ' Every DataSet reader uses this "GetDataSet" prefix in its error message, except
            ' GetRecord, which names itself.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & exERR.Message, exERR)
        End Try
    End Function

    ' Retrieve the entire table as a DataSet object
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsReturnTemplates
        ' Whole-table DataSet read in a validated order. As in the DataTable version, a rejected
        ' clause throws inside the Try and arrives wrapped with the GetDataSet prefix.
        Try
            Dim strSQL As String = "SELECT " & _
                                   "[ReturnTemplateID], " & _
                                   "[ReturnTemplateText] " & _
                                   "FROM [ReturnTemplates]" & _
                                   " ORDER BY " & CheckOrderBy(strOrderBy)
            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15
                Using sdAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataSetSort = New clsRalbetoDsReturnTemplates
                    ' Rows enter the "ReturnTemplates" table in the order the server returns them,
                    ' so the sort carries into the DataSet.
                    sdAdapter.Fill(GetDataSetSort, "ReturnTemplates")
                End Using
            End Using
        Catch exERR As System.Threading.ThreadAbortException
            Throw
        Catch exERR As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & exERR.Message, exERR)
        End Try
    End Function

    ' Retrieve records from the table as a DataSet object using the supplied parameters as selection criteria
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsReturnTemplates
        ' Same equality filter as the parameter overload of GetDataTable, written into a DataSet.
        ' With no parameters passed, VB prefers GetDataSet(scConnection) over this ParamArray
        ' form, and both return the full table.
        Try
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                   "[ReturnTemplateID], " & _
                                   "[ReturnTemplateText] " & _
                                   "FROM [ReturnTemplates]"

            ' Add the params provided in the method call to the query (if any)
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15
                ' As in the DataTable readers, the caller's parameter objects become part of this
                ' command's collection for the duration of the call.
                sqlCmd.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataSet = New clsRalbetoDsReturnTemplates
                    sdAdapter.Fill(GetDataSet, "ReturnTemplates")
                End Using
            End Using
        Catch exERR As System.Threading.ThreadAbortException
            Throw
        Catch exERR As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & exERR.Message, exERR)
        End Try
    End Function

    ' Retrieve records from the table as a DataSet object using the supplied parameters as selection criteria
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsReturnTemplates
        ' Builds the equality filter, then a validated ORDER BY, before the command is created.
        Try
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                   "[ReturnTemplateID], " & _
                                   "[ReturnTemplateText] " & _
                                   "FROM [ReturnTemplates]"

            ' Add the params provided in the method call to the query (if any)
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' A missing "@" on any parameter throws before this line, so CheckOrderBy only sees
            ' the sort text once every parameter has passed.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15
                sqlCmd.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataSetSort = New clsRalbetoDsReturnTemplates
                    sdAdapter.Fill(GetDataSetSort, "ReturnTemplates")
                End Using
            End Using
        Catch exERR As System.Threading.ThreadAbortException
            Throw
        Catch exERR As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & exERR.Message, exERR)
        End Try
    End Function

    ' Retrieve records from the table as a DataSet object using the supplied parameters as selection criteria with alpha=like else equality
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsReturnTemplates
        ' DataSet form of GetDataTableLike: a String Value gives LIKE, while any other Value,
        ' DBNull and Nothing give =.
        Try
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                   "[ReturnTemplateID], " & _
                                   "[ReturnTemplateText] " & _
                                   "FROM [ReturnTemplates]"

            ' Add the params provided in the method call to the query (if any)
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Mixed calls are allowed. ("@ReturnTemplateID", 3) together with
                ' ("@ReturnTemplateText", "%x%") gives "[ReturnTemplateID] = @ReturnTemplateID AND
                ' [ReturnTemplateText] LIKE @ReturnTemplateText".
                If TypeOf (aspParam.Value) Is String Then
                    aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15
                sqlCmd.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataSetLike = New clsRalbetoDsReturnTemplates
                    sdAdapter.Fill(GetDataSetLike, "ReturnTemplates")
                End Using
            End Using
        Catch exERR As System.Threading.ThreadAbortException
            Throw
        Catch exERR As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & exERR.Message, exERR)
        End Try
    End Function

    ' Retrieve records from the table as a DataSet object using the supplied parameters as selection criteria with alpha=like else equality
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsReturnTemplates
        ' DataSet form of GetDataTableLikeSort: the LIKE-or-equality filter, then a validated
        ' ORDER BY, filled into the "ReturnTemplates" table of a new set.
        Try
            Dim aspParam As SqlParameter
            Dim aList As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                                   "[ReturnTemplateID], " & _
                                   "[ReturnTemplateText] " & _
                                   "FROM [ReturnTemplates]"

            ' Add the params provided in the method call to the query (if any)
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf (aspParam.Value) Is String Then
                    aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' WHERE must come first in the SQL text, so ORDER BY is added only after the filter
            ' has been built.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15
                sqlCmd.Parameters.AddRange(aspParams)
                Using sdAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataSetLikeSort = New clsRalbetoDsReturnTemplates
                    sdAdapter.Fill(GetDataSetLikeSort, "ReturnTemplates")
                End Using
            End Using
        Catch exERR As System.Threading.ThreadAbortException
            Throw
        Catch exERR As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & exERR.Message, exERR)
        End Try
    End Function

    ' Retrieve a single record (for the provided primary key) as a DataSet object
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intReturnTemplateID As Integer) As clsRalbetoDsReturnTemplates
        ' Single-ID lookup filled into the "ReturnTemplates" table of a new DataSet. An ID with no
        ' matching row leaves that table empty instead of throwing.
        Try
            Dim strSQL As String = "SELECT " & _
                                   "[ReturnTemplateID], " & _
                                   "[ReturnTemplateText] " & _
                                   "FROM [ReturnTemplates] " & _
                                   "WHERE [ReturnTemplateID] = @ReturnTemplateID"
            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15
                ' Passing the ID as a typed parameter means no number formatting or quoting is
                ' needed in the SQL text.
                sqlCmd.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                Using sdAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataSet = New clsRalbetoDsReturnTemplates
                    sdAdapter.Fill(GetDataSet, "ReturnTemplates")
                End Using
            End Using
        Catch exERR As System.Threading.ThreadAbortException
            Throw
        Catch exERR As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & exERR.Message, exERR)
        End Try
    End Function

    ' Retrieve a single record (for the provided primary key) as a DataSet object
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intReturnTemplateID As Integer) As clsRalbetoDsReturnTemplates
        ' Single-ID DataSet lookup with a validated ORDER BY after the WHERE clause. A rejected
        ' clause throws before the command is built.
        Try
            Dim strSQL As String = "SELECT " & _
                                   "[ReturnTemplateID], " & _
                                   "[ReturnTemplateText] " & _
                                   "FROM [ReturnTemplates] " & _
                                   "WHERE [ReturnTemplateID] = @ReturnTemplateID" & _
                                   " ORDER BY " & CheckOrderBy(strOrderBy)
            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15
                sqlCmd.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                Using sdAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataSetSort = New clsRalbetoDsReturnTemplates
                    sdAdapter.Fill(GetDataSetSort, "ReturnTemplates")
                End Using
            End Using
        Catch exERR As System.Threading.ThreadAbortException
            Throw
        Catch exERR As Exception
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetDataSet: Error retrieving data from table ""ReturnTemplates"": " & exERR.Message, exERR)
        End Try
    End Function

    ' Retrieve a single record (for the provided primary key) as a DataSet object
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intReturnTemplateID As Integer) As clsRalbetoDsReturnTemplates
        ' Runs the same query as GetDataSet(scConnection, intReturnTemplateID) and returns the
        ' same kind of set. Only the method name in the error message differs.
        Try
            Dim strSQL As String = "SELECT " & _
                                   "[ReturnTemplateID], " & _
                                   "[ReturnTemplateText] " & _
                                   "FROM [ReturnTemplates] " & _
                                   "WHERE [ReturnTemplateID] = @ReturnTemplateID"
            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 15
                sqlCmd.Parameters.AddWithValue("@ReturnTemplateID", intReturnTemplateID)
                Using sdAdapter As New SqlDataAdapter(sqlCmd)
                    GetRecord = New clsRalbetoDsReturnTemplates
                    ' When no row matches the ID, the "ReturnTemplates" table in the result is
                    ' empty and no error is raised, so callers check the row count before reading
                    ' fields.
                    sdAdapter.Fill(GetRecord, "ReturnTemplates")
                End Using
            End Using
        Catch exERR As System.Threading.ThreadAbortException
            Throw
        Catch exERR As Exception
            ' The GetRecord prefix separates failures of this lookup from those of the otherwise
            ' identical GetDataSet key overload.
            Throw New ApplicationException("clsRalbetoDbReturnTemplates.GetRecord: Error retrieving data from table ""ReturnTemplates"": " & exERR.Message, exERR)
        End Try
    End Function
#End Region

End Class
