Option Strict On
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbPosMarkdowns

#Region " Select Methods "

    ''' <summary>Returns the specified records as a DataTable</summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtPosMarkdowns
        ' ThreadAbortException is caught first so it is rethrown unwrapped; the general handler
        ' below would otherwise wrap it. Every other failure, including a timeout or a bad ORDER
        ' BY, reaches the caller as an ApplicationException with the original as InnerException.
        Try
            ' Prepare select command
            Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns] ORDER BY " & CheckOrderBy(strOrderBy)
            ' The command runs on the caller's connection and transaction. If the connection has
            ' an open transaction, stTransaction must be that transaction or the query fails. Fill
            ' opens a closed connection and closes it again afterwards, but leaves an already open
            ' connection open.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds; exceeding it raises a SqlException that is wrapped by
                ' the handler below.
                cmdSelect.CommandTimeout = 30
                ' Create adapter, fill table, and return
                Using adpSelect As New SqlDataAdapter(cmdSelect)
                    ' Assigning the function name sets the return value. The new table is filled
                    ' in place and returned even when no rows match, so callers get an empty table
                    ' rather than Nothing.
                    GetDataTableSort = New clsDtPosMarkdowns
                    adpSelect.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Do not report or process ThreadAbortExceptions..just let them go.
            Throw
        Catch ex As Exception
            ' Throw ApplicationException
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns the specified records as a DataTable</summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosMarkdowns
        ' If Nothing is passed explicitly for aspParams, or as one of its elements, the loop
        ' throws NullReferenceException. That exception reaches the caller wrapped in an
        ' ApplicationException.
        Try
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Prepare base command text
            Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

            ' Prepare where clause
            For Each aspParam In aspParams
                ' Check parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' The parameter name doubles as the column name, so "@POSMarkdownName" yields
                ' "[POSMarkdownName] = @POSMarkdownName". Trim removes '@' from both ends of the
                ' name, so each name must equal a column name apart from the leading '@'.
                lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            ' An empty ParamArray adds no WHERE clause, and every row comes back. Two parameters
            ' give "[A] = @A AND [B] = @B", so every condition must hold.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects to this command. ADO.NET
                ' lets a parameter belong to only one collection, so passing the same objects to a
                ' later call can raise an ArgumentException.
                cmdSelect.Parameters.AddRange(aspParams)
                ' Create adapter, fill table, and return
                Using adpSelect As New SqlDataAdapter(cmdSelect)
                    GetDataTable = New clsDtPosMarkdowns
                    adpSelect.Fill(GetDataTable)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Do not report or process ThreadAbortExceptions..just let them go.
            Throw
        Catch ex As Exception
            ' Throw ApplicationException
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns the specified records as a DataTable</summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosMarkdowns
        Try
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Prepare base command text
            Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

            ' Prepare where clause
            For Each aspParam In aspParams
                ' Check parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            ' The WHERE clause must be appended before the ORDER BY clause added next, because SQL
            ' requires that order.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Add Order By Clause
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                ' Create adapter, fill table, and return
                Using adpSelect As New SqlDataAdapter(cmdSelect)
                    GetDataTableSort = New clsDtPosMarkdowns
                    adpSelect.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Do not report or process ThreadAbortExceptions..just let them go.
            Throw
        Catch ex As Exception
            ' Throw ApplicationException
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns the specified records as a DataTable</summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosMarkdowns
        Try
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Prepare base command text
            Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

            ' Prepare where clause
            For Each aspParam In aspParams
                ' Check parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Only String values use LIKE, so the caller supplies any wildcards. "Mark%"
                ' matches names that start with "Mark", and a value without % or _ behaves much
                ' like equality. Nothing and DBNull are not Strings and fall through to "=".
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' A DBNull value here produces "[col] = @col", which matches no row under SQL
                    ' null comparison rules.
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                ' Create adapter, fill table, and return
                Using adpSelect As New SqlDataAdapter(cmdSelect)
                    GetDataTableLike = New clsDtPosMarkdowns
                    adpSelect.Fill(GetDataTableLike)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Do not report or process ThreadAbortExceptions..just let them go.
            Throw
        Catch ex As Exception
            ' Throw ApplicationException
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Works like GetDataTableLike: strings are compared with LIKE and other values with "=", and
    ''' the rows are then sorted by strOrderBy. CheckOrderBy runs before any query is sent.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosMarkdowns
        Try
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Prepare base command text
            Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

            ' Prepare where clause
            For Each aspParam In aspParams
                ' Check parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' The LIKE-or-equals choice is made per parameter, so one call can mix pattern and
                ' exact conditions.
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Add Order By Clause
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                ' Create adapter, fill table, and return
                Using adpSelect As New SqlDataAdapter(cmdSelect)
                    GetDataTableLikeSort = New clsDtPosMarkdowns
                    adpSelect.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Do not report or process ThreadAbortExceptions..just let them go.
            Throw
        Catch ex As Exception
            ' Throw ApplicationException
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns the specified records as a DataTable</summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intPOSMarkdownID As Integer) As clsDtPosMarkdowns
        Try
            ' Prepare select command
            Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID"
            ' The ID is sent as a parameter whose SQL type AddWithValue infers from the Integer,
            ' so no text from it enters the statement.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' Prepare parameters
                cmdSelect.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)
                ' Create adapter, fill table, and return
                Using adpSelect As New SqlDataAdapter(cmdSelect)
                    GetDataTable = New clsDtPosMarkdowns
                    adpSelect.Fill(GetDataTable)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Do not report or process ThreadAbortExceptions..just let them go.
            Throw
        Catch ex As Exception
            ' Throw ApplicationException
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Filters on a single POSMarkdownID and then sorts; the order only affects the result when
    ''' more than one row carries that ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intPOSMarkdownID As Integer) As clsDtPosMarkdowns
        Try
            ' Prepare select command
            Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID ORDER BY " & CheckOrderBy(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' Prepare parameters
                cmdSelect.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)
                ' Create adapter, fill table, and return
                Using adpSelect As New SqlDataAdapter(cmdSelect)
                    GetDataTableSort = New clsDtPosMarkdowns
                    adpSelect.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Do not report or process ThreadAbortExceptions..just let them go.
            Throw
        Catch ex As Exception
            ' Throw ApplicationException
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>Returns the specified records as a typed DataSet</summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPosMarkdowns
        ' Without parameters this returns every row of the table in whatever order the server
        ' produces.
        Try
            ' Prepare select command
            Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' Create adapter, fill table, and return
                Using adpSelect As New SqlDataAdapter(cmdSelect)
                    GetDataSet = New clsDsPosMarkdowns
                    ' The source table name maps the rows into the data set table named
                    ' "PosMarkdowns". If the typed table had a different name, Fill would add a
                    ' separate untyped table and leave the typed one empty.
                    adpSelect.Fill(GetDataSet, "PosMarkdowns")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Do not report or process ThreadAbortExceptions..just let them go.
            Throw
        Catch ex As Exception
            ' Throw ApplicationException
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns the specified records as a typed DataSet</summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPosMarkdowns
        Try
            ' Prepare select command
            Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns] ORDER BY " & CheckOrderBy(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' Create adapter, fill table, and return
                Using adpSelect As New SqlDataAdapter(cmdSelect)
                    GetDataSetSort = New clsDsPosMarkdowns
                    ' The same table-name mapping as GetDataSet applies here. Only the ORDER BY
                    ' clause differs.
                    adpSelect.Fill(GetDataSetSort, "PosMarkdowns")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Do not report or process ThreadAbortExceptions..just let them go.
            Throw
        Catch ex As Exception
            ' Throw ApplicationException
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns the specified records as a typed DataSet</summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosMarkdowns
        Try
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Prepare base command text
            Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

            ' Prepare where clause
            For Each aspParam In aspParams
                ' Check parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' The caller's parameter objects are attached to this command just as in
                ' GetDataTable, and the same single-collection rule applies.
                cmdSelect.Parameters.AddRange(aspParams)
                ' Create adapter, fill table, and return
                Using adpSelect As New SqlDataAdapter(cmdSelect)
                    GetDataSet = New clsDsPosMarkdowns
                    adpSelect.Fill(GetDataSet, "PosMarkdowns")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Do not report or process ThreadAbortExceptions..just let them go.
            Throw
        Catch ex As Exception
            ' Throw ApplicationException
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns the specified records as a typed DataSet</summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosMarkdowns
        Try
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Prepare base command text
            Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

            ' Prepare where clause
            For Each aspParam In aspParams
                ' Check parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Add Order By Clause
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                ' Create adapter, fill table, and return
                Using adpSelect As New SqlDataAdapter(cmdSelect)
                    GetDataSetSort = New clsDsPosMarkdowns
                    adpSelect.Fill(GetDataSetSort, "PosMarkdowns")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Do not report or process ThreadAbortExceptions..just let them go.
            Throw
        Catch ex As Exception
            ' Throw ApplicationException
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns the specified records as a typed DataSet</summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosMarkdowns
        Try
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Prepare base command text
            Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

            ' Prepare where clause
            For Each aspParam In aspParams
                ' Check parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Only String values are matched with LIKE; all other values, including DBNull,
                ' use "=".
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                ' Create adapter, fill table, and return
                Using adpSelect As New SqlDataAdapter(cmdSelect)
                    GetDataSetLike = New clsDsPosMarkdowns
                    adpSelect.Fill(GetDataSetLike, "PosMarkdowns")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Do not report or process ThreadAbortExceptions..just let them go.
            Throw
        Catch ex As Exception
            ' Throw ApplicationException
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>Returns the specified records as a typed DataSet</summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosMarkdowns
        ' Combines the LIKE filtering of GetDataSetLike with sorting. The WHERE clause is always
        ' built before the ORDER BY text is appended.
        Try
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Prepare base command text
            Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

            ' Prepare where clause
            For Each aspParam In aspParams
                ' Check parameter name
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Add Order By Clause
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                ' Create adapter, fill table, and return
                Using adpSelect As New SqlDataAdapter(cmdSelect)
                    GetDataSetLikeSort = New clsDsPosMarkdowns
                    adpSelect.Fill(GetDataSetLikeSort, "PosMarkdowns")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Do not report or process ThreadAbortExceptions..just let them go.
            Throw
        Catch ex As Exception
            ' Throw ApplicationException
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns the specified records as a typed DataSet</summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intPOSMarkdownID As Integer) As clsDsPosMarkdowns
        ' An unknown ID returns a data set whose table has no rows, rather than Nothing.
        Try
            ' Prepare select command
            Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID"
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' Prepare parameters
                cmdSelect.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)
                ' Create adapter, fill table, and return
                Using adpSelect As New SqlDataAdapter(cmdSelect)
                    GetDataSet = New clsDsPosMarkdowns
                    adpSelect.Fill(GetDataSet, "PosMarkdowns")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Do not report or process ThreadAbortExceptions..just let them go.
            Throw
        Catch ex As Exception
            ' Throw ApplicationException
            Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns a single record as a typed DataSet</summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intPOSMarkdownID As Integer) As clsDsPosMarkdowns
        ' Runs the same query as GetDataSet by ID. An unknown ID gives an empty table, so callers
        ' must check the row count before reading a row.
        Try
            ' Prepare select command
            Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID"
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' Prepare parameter
                cmdSelect.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)
                ' Create adapter, fill and return
                Using adpSelect As New SqlDataAdapter(cmdSelect)
                    GetRecord = New clsDsPosMarkdowns
                    adpSelect.Fill(GetRecord, "PosMarkdowns")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Do not report or process ThreadAbortExceptions..just let them go.
            Throw
        Catch ex As Exception
            ' Throw ApplicationException
            Throw New ApplicationException("clsDbPosMarkdowns.GetRecord: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
        End Try
    End Function

#End Region

    ''' <summary>Accepts only column names, brackets, commas, dots and sort keywords in a sort order</summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
        For Each chrItem As Char In strOrderBy
            ' Only letters, digits, whitespace, underscore, square brackets, comma and dot are
            ' allowed. So "[POSMarkdownName] DESC, POSMarkdownID" passes, while any text holding a
            ' quote, semicolon, dash or parenthesis throws before a query is built.
            ' Char.IsLetterOrDigit also accepts non-Latin letters. Column names are not checked
            ' against the table, so an unknown column only fails when the server runs the
            ' statement.
            If Not (Char.IsLetterOrDigit(chrItem) OrElse Char.IsWhiteSpace(chrItem) OrElse "_[],.".IndexOf(chrItem) >= 0) Then
                Throw New ApplicationException("Invalid character in sort order: " & strOrderBy)
            End If
        Next
        ' Each comma-separated item must be one column name, optionally followed by ASC or DESC.
        If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern) Then
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
        ' The checked text is returned unchanged, with no quoting or reformatting, and is
        ' concatenated into the SQL as written.
        Return strOrderBy
    End Function

End Class
