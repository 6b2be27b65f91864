Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Reflection

Partial Friend NotInheritable Class clsDbCookType

#Region "Fill"

    ''' <summary>
    ''' Populates the data set with the entire contents of table "CookType".
    ''' This function uses no parameters and returns the entire data set unfiltered.
    ''' We recommend against using this function as in days of old, we would get the entire contents of tables 
    ''' and compare values in the application.  With today's network latency and load overhead, this function 
    ''' could potentially be deprecated.
    ''' </summary>
    ''' <param name="dsDataSet">Target data set to populate</param>
    ''' <param name="scConnection">Connection to use for filling</param>
    ''' <param name="stTransaction">Transaction to use for filling</param>
    ''' <remarks>Requires appropriate SELECT permissions on table "CookType"</remarks>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            ' The sort text is never pasted into the SQL as given. BuildOrderByClause rebuilds
            ' it from the known column names, so only those names and ASC or DESC reach the
            ' query.
            Dim strSQL As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                    "FROM [CookType] ORDER BY " & BuildOrderByClause(strOrderBy)
            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(sqlCmd)
                    ' Rows are added to any "CookType" table already in the data set. Calling
                    ' this twice without clearing that table adds the rows again, unless the
                    ' table has a primary key for the adapter to merge on.
                    daAdapter.Fill(dsDataSet, "CookType")
                End Using  ' daAdapter
            End Using      ' sqlCmd
        Catch exSQL As System.Threading.ThreadAbortException
            ' The abort is rethrown as it is, so callers see the abort and not an
            ' ApplicationException.
            Throw
        Catch exSQL As Exception
            ' Every other failure, including timeouts, is wrapped with the table name, and the
            ' original exception is kept as the inner exception.
            Throw New ApplicationException("clsDbCookType.Fill: Error retrieving data from table """ & _
                    "CookType" & """: " & exSQL.Message, exSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Populates the data set with the contents of table "CookType".
    ''' This function uses parameters to filter the resultset.
    ''' The resultset can be filtered on any column in the table.  
    ''' Column-to-parameter mapping is:
    '''    "fldCookTypeCode" to aspParams(0)
    '''    "fldCookTypeDescription" to aspParams(1)
    '''    "fldCookTypeActive" to aspParams(2)
    ''' </summary>
    ''' <param name="dsDataSet">Target data set to populate</param>
    ''' <param name="scConnection">Connection to use for filling</param>
    ''' <param name="stTransaction">Transaction to use for filling</param>
    ''' <param name="aspParams">Parameter array of SqlParameter values</param>
    ''' <remarks>Requires appropriate SELECT permissions on table "CookType"</remarks>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim sqlParam As SqlParameter
            Dim forWhereClause As New List(Of String)

            strSQL = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                    "FROM [CookType]"

            ' The column comes from each parameter's name, not its position. Parameters may
            ' come in any order and any subset. With none at all, no WHERE is added and every
            ' row is returned.
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' Trim removes every leading and trailing '@'. For example,
                ' "@fldCookTypeActive" gives "[fldCookTypeActive] = @fldCookTypeActive", and
                ' two parameters are joined with " AND ".
                forWhereClause.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next
            If forWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(forWhereClause.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                ' A SqlParameter can belong to only one command's collection. Build new
                ' parameter objects for each call rather than passing the same ones twice.
                sqlCmd.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(sqlCmd)
                    daAdapter.Fill(dsDataSet, "CookType")
                End Using  ' daAdapter
            End Using      ' sqlCmd
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error retrieving data from table """ & _
                    "CookType" & """: " & exSQL.Message, exSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Populates the data set with the contents of table "CookType".
    ''' This function uses parameters to filter the resultset.
    ''' The resultset can be filtered on any column in the table.
    ''' Column-to-parameter mapping is:
    '''    "fldCookTypeCode" to aspParams(0)
    '''    "fldCookTypeDescription" to aspParams(1)
    '''    "fldCookTypeActive" to aspParams(2)
    ''' </summary>
    ''' <param name="dsDataSet">Target data set to populate</param>
    ''' <param name="strOrderBy">Order Results By</param>
    ''' <param name="scConnection">Connection to use for filling</param>
    ''' <param name="stTransaction">Transaction to use for filling</param>
    ''' <param name="aspParams">Parameter array of SqlParameter values</param>
    ''' <remarks>Requires appropriate SELECT permissions on table "CookType"</remarks>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim sqlParam As SqlParameter
            Dim forWhereClause As New List(Of String)

            strSQL = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                    "FROM [CookType]"

            ' This follows the same rules as Fill: columns come from parameter names, and an
            ' empty list means no filter.
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                forWhereClause.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next
            If forWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(forWhereClause.ToArray, " AND ")
            End If

            ' ORDER BY must come after the WHERE clause, so it is appended last.
            strSQL &= " ORDER BY " & BuildOrderByClause(strOrderBy)

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(sqlCmd)
                    daAdapter.Fill(dsDataSet, "CookType")
                End Using  ' daAdapter
            End Using      ' sqlCmd
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error retrieving data from table """ & _
                    "CookType" & """: " & exSQL.Message, exSQL)
        End Try
    End Sub


    ''' <summary>
    ''' Populates the data set with the contents of table "CookType".
    ''' This function uses parameters to filter the resultset.
    ''' The resultset can be filtered on any column in the table.  
    ''' The function will automatically use the "LIKE" operator
    ''' for any SqlParmeter values that represent string data.
    ''' Column-to-parameter mapping is:
    '''    "fldCookTypeCode" to aspParams(0)
    '''    "fldCookTypeDescription" to aspParams(1)
    '''    "fldCookTypeActive" to aspParams(2)
    ''' </summary>
    ''' <param name="dsDataSet">Target data set to populate</param>
    ''' <param name="scConnection">Connection to use for filling</param>
    ''' <param name="stTransaction">Transaction to use for filling</param>
    ''' <param name="aspParams">Parameter array of SqlParameter values</param>
    ''' <remarks>Requires appropriate SELECT permissions on table "CookType"</remarks>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim sqlParam As SqlParameter
            Dim forWhereClause As New List(Of String)

            strSQL = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                    "FROM [CookType]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' Only String values are compared with LIKE. Boolean values such as
                ' fldCookTypeActive still use "=".
                If TypeOf sqlParam.Value Is String Then
                    ' To match part of a value, pass a parameter from one of the LikeParam
                    ' functions. A string without wildcard characters matches only the whole
                    ' value.
                    forWhereClause.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    forWhereClause.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            If forWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(forWhereClause.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(sqlCmd)
                    daAdapter.Fill(dsDataSet, "CookType")
                End Using  ' daAdapter
            End Using      ' sqlCmd
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error retrieving data from table """ & _
                    "CookType" & """: " & exSQL.Message, exSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Populates the data set with the contents of table "CookType".
    ''' This function uses parameters to filter the resultset.
    ''' The resultset can be filtered on any column in the table.
    ''' The function will automatically use the "LIKE" operator
    ''' for any SqlParmeter values that represent string data.
    ''' Column-to-parameter mapping is:
    '''    "fldCookTypeCode" to aspParams(0)
    '''    "fldCookTypeDescription" to aspParams(1)
    '''    "fldCookTypeActive" to aspParams(2)
    ''' </summary>
    ''' <param name="dsDataSet">Target data set to populate</param>
    ''' <param name="strOrderBy">Order Results By</param>
    ''' <param name="scConnection">Connection to use for filling</param>
    ''' <param name="stTransaction">Transaction to use for filling</param>
    ''' <param name="aspParams">Parameter array of SqlParameter values</param>
    ''' <remarks>Requires appropriate SELECT permissions on table "CookType"</remarks>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim sqlParam As SqlParameter
            Dim forWhereClause As New List(Of String)

            strSQL = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                    "FROM [CookType]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' String values use LIKE and all others use "=", the same as FillLike. The
                ' ORDER BY is appended after the WHERE clause.
                If TypeOf sqlParam.Value Is String Then
                    forWhereClause.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    forWhereClause.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            If forWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(forWhereClause.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & BuildOrderByClause(strOrderBy)

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(sqlCmd)
                    daAdapter.Fill(dsDataSet, "CookType")
                End Using  ' daAdapter
            End Using      ' sqlCmd
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error retrieving data from table """ & _
                    "CookType" & """: " & exSQL.Message, exSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Populates the data set with the result of the query for the primary key of the table.
    ''' </summary>
    ''' <param name="dsDataSet">Target data set to populate</param>
    ''' <param name="scConnection">Connection to use for filling</param>
    ''' <param name="stTransaction">Transaction to use for filling</param>
    ''' <remarks>Requires appropriate SELECT permissions on table "CookType"</remarks>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldCookTypeCode As String)
        Try
            Dim strSQL As String = "SELECT [fldCookTypeCode], [fldCookTypeDescription], [fldCookTypeActive] " &
                    "FROM [CookType] WHERE [fldCookTypeCode] = @fldCookTypeCode"
            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                ' If no row has this code, nothing is added to the data set and no error is
                ' raised.
                sqlCmd.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)
                Using daAdapter As New SqlDataAdapter(sqlCmd)
                    daAdapter.Fill(dsDataSet, "CookType")
                End Using  ' daAdapter
            End Using      ' sqlCmd
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            Throw New ApplicationException("clsDbCookType.Fill: Error retrieving data from table """ & _
                    "CookType" & """: " & exSQL.Message, exSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an ORDER BY list from the columns of table "CookType",
    ''' each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function BuildOrderByClause(ByVal strOrderBy As String) As String
        ' This list is the only source of column names written into ORDER BY. Adding a column
        ' to the table means adding it here before it can be sorted on.
        Dim astrColumns() As String = {"fldCookTypeCode", "fldCookTypeDescription", "fldCookTypeActive"}
        Dim forTerms As New List(Of String)
        ' An empty or Nothing sort text becomes one empty term, which fails the check below.
        ' Every call must therefore name at least one column. A trailing comma also fails.
        For Each strTerm As String In If(strOrderBy, String.Empty).Split(","c)
            ' Each term must be a column, optionally followed by a direction, separated by
            ' whitespace. Three or more words are rejected.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' Surrounding brackets are accepted on input and removed here, then written back
            ' around the canonical name below.
            Dim strColumn As String = astrParts(0).TrimStart("["c).TrimEnd("]"c)
            ' The match ignores case, and the name written out is taken from astrColumns. For
            ' example, "fldcooktypecode desc, [fldCookTypeActive]" becomes "[fldCookTypeCode]
            ' DESC, [fldCookTypeActive]".
            Dim strMatch As String = Array.Find(astrColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid sort column: " & astrParts(0))
            End If
            Dim strSortTerm As String = "[" & strMatch & "]"
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse
                        String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strSortTerm &= " " & astrParts(1).ToUpperInvariant()
                Else
                    Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
                End If
            End If
            forTerms.Add(strSortTerm)
        Next
        Return String.Join(", ", forTerms.ToArray)
    End Function

#End Region

#Region "Delete"

    ''' <summary>
    ''' Deletes rows from the "CookType" table
    ''' This overload deletes based on Primary Key (non-composite) 
    ''' </summary>
    ''' <remarks>Requires appropriate DELETE permissions on table "CookType"</remarks>
    Friend Shared Sub Delete(ByVal strfldCookTypeCode As String)
        Try
            ' This overload opens its own connection, so it does not run inside any
            ' transaction the caller has open. The delete takes effect as soon as the command
            ' succeeds.
            Dim strSQL As String = "DELETE FROM [CookType] WHERE [fldCookTypeCode] = @fldCookTypeCode"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using sqlCmd As New SqlCommand(strSQL, scConnection)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)
                    ' The number of affected rows is discarded. Deleting a code that does not
                    ' exist finishes without an error.
                    sqlCmd.ExecuteNonQuery()
                End Using  ' sqlCmd
                scConnection.Close()
            End Using  ' scConnection
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            Throw New ApplicationException("clsDbCookType.Delete: Error deleting data from table """ & _
                    "CookType" & """: " & exSQL.Message, exSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Executes a parameterized "DELETE FROM" from the table "CookType"
    ''' This overload deletes based on any column parameters in the argument array (aspParams)
    ''' Column-to-parameter mapping is:
    '''    "fldCookTypeCode" to aspParams(0)
    '''    "fldCookTypeDescription" to aspParams(1)
    '''    "fldCookTypeActive" to aspParams(2)
    ''' </summary>
    ''' <param name="aspParams">SqlParameter array containing values for deletion criteria</param>
    ''' <remarks>Requires appropriate DELETE permissions on table "CookType"</remarks>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim sqlParam As SqlParameter
            Dim forWhereClause As New List(Of String)
            strSQL = "DELETE FROM [CookType]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' Columns come from parameter names, as in Fill. With no parameters, no WHERE
                ' is added and the statement deletes every row in the table.
                For Each sqlParam In aspParams
                    If Not sqlParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                    End If
                    forWhereClause.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                Next
                If forWhereClause.Count > 0 Then
                    strSQL &= " WHERE " & Join(forWhereClause.ToArray, " AND ")
                End If

                Using sqlCmd As New SqlCommand(strSQL, scConnection)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)
                    sqlCmd.ExecuteNonQuery()
                End Using  ' sqlCmd

                scConnection.Close()
            End Using  ' scConnection
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            Throw New ApplicationException("clsDbCookType.Delete: Error deleting data from table """ & _
                    "CookType" & """: " & exSQL.Message, exSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes rows from the "CookType" table
    ''' This overload deletes based on Primary Key (non-composite) 
    ''' </summary>
    ''' <remarks>Requires appropriate DELETE permissions on table "CookType"</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal strfldCookTypeCode As String)
        Try
            Dim strSQL As String = "DELETE FROM [CookType] WHERE [fldCookTypeCode] = @fldCookTypeCode"
            ' The command is not given a transaction. ADO.NET refuses to run it on a
            ' connection that has a transaction pending, so use the overload that takes
            ' stTransaction in that case.
            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)
                sqlCmd.ExecuteNonQuery()
            End Using  ' sqlCmd
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            Throw New ApplicationException("clsDbCookType.Delete: Error deleting data from table """ & _
                    "CookType" & """: " & exSQL.Message, exSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Executes a parameterized "DELETE FROM" from the table "CookType"
    ''' This overload deletes based on any column parameters in the argument array (aspParams)
    ''' Column-to-parameter mapping is:
    '''    "fldCookTypeCode" to aspParams(0)
    '''    "fldCookTypeDescription" to aspParams(1)
    '''    "fldCookTypeActive" to aspParams(2)
    ''' </summary>
    ''' <param name="aspParams">SqlParameter array containing values for deletion criteria</param>
    ''' <remarks>Requires appropriate DELETE permissions on table "CookType"</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim sqlParam As SqlParameter
            Dim forWhereClause As New List(Of String)
            strSQL = "DELETE FROM [CookType]"

            ' Columns come from parameter names. An empty parameter list deletes every row.
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                forWhereClause.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next
            If forWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(forWhereClause.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)
                sqlCmd.ExecuteNonQuery()
            End Using  ' sqlCmd
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            Throw New ApplicationException("clsDbCookType.Delete: Error deleting data from table """ & _
                    "CookType" & """: " & exSQL.Message, exSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes rows from the "CookType" table
    ''' This overload deletes based on Primary Key (non-composite) 
    ''' </summary>
    ''' <remarks>Requires appropriate DELETE permissions on table "CookType"</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldCookTypeCode As String)
        Try
            Dim strSQL As String = "DELETE FROM [CookType] WHERE [fldCookTypeCode] = @fldCookTypeCode"
            ' stTransaction must belong to scConnection. The delete is committed or rolled
            ' back together with that transaction.
            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)
                sqlCmd.ExecuteNonQuery()
            End Using  ' sqlCmd
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            Throw New ApplicationException("clsDbCookType.Delete: Error deleting data from table """ & _
                    "CookType" & """: " & exSQL.Message, exSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Executes a parameterized "DELETE FROM" from the table "CookType"
    ''' This overload deletes based on any column parameters in the argument array (aspParams)
    ''' Column-to-parameter mapping is:
    '''    "fldCookTypeCode" to aspParams(0)
    '''    "fldCookTypeDescription" to aspParams(1)
    '''    "fldCookTypeActive" to aspParams(2)
    ''' </summary>
    ''' <param name="aspParams">SqlParameter array containing values for deletion criteria</param>
    ''' <remarks>Requires appropriate DELETE permissions on table "CookType"</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim sqlParam As SqlParameter
            Dim forWhereClause As New List(Of String)
            strSQL = "DELETE FROM [CookType]"

            ' Columns come from parameter names. An empty parameter list deletes every row
            ' within the caller's transaction.
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                forWhereClause.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next
            If forWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(forWhereClause.ToArray, " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)
                sqlCmd.ExecuteNonQuery()
            End Using  ' sqlCmd
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            Throw New ApplicationException("clsDbCookType.Delete: Error deleting data from table """ & _
                    "CookType" & """: " & exSQL.Message, exSQL)
        End Try
    End Sub

#End Region

#Region "Select By Template"

    ''' <summary>
    ''' Selects a single record from the "CookType" table.
    ''' </summary>
    ''' <returns>An instance of the clsDrCookType class</returns>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtCookType, ByVal ParamArray aspParams() As SqlParameter) As clsDrCookType
        ' This builds a DataTable.Select filter for rows already in memory. No database query
        ' is made, and the values are written into the filter text rather than bound.
        Dim forWhereClause As New List(Of String)

        Try
            Dim sqlParam As SqlParameter
            Dim drRows() As clsDrCookType
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' The String test comes before IsNumeric so that numeric-looking text such as
                ' "12" stays quoted and is compared as text.
                If TypeOf sqlParam.Value Is String Then
                    ' Single quotes are doubled so the value stays one string literal in the
                    ' filter expression. For example, O'Brien becomes 'O''Brien'.
                    forWhereClause.Add(sqlParam.ParameterName.Substring(1) & " = '" & _
                            CStr(sqlParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf sqlParam.Value Is Boolean Then
                    ' CStr gives "True" or "False", which the filter expression accepts as
                    ' Boolean literals.
                    forWhereClause.Add(sqlParam.ParameterName.Substring(1) & " = " & _
                            CStr(CBool(sqlParam.Value)))
                ElseIf TypeOf sqlParam.Value Is Date Then
                    forWhereClause.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, _
                            sqlParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sqlParam.Value))
                ElseIf IsNumeric(sqlParam.Value) Then
                    forWhereClause.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, _
                            sqlParam.ParameterName.Substring(1) & " = {0}", sqlParam.Value))
                ElseIf TypeOf sqlParam.Value Is Guid Then
                    forWhereClause.Add(sqlParam.ParameterName.Substring(1) & " = '" & _
                            sqlParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & _
                            sqlParam.Value.GetType().ToString() & "' on field [" & _
                            sqlParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Substring(1) removes only the first '@'. With no parameters the filter is empty,
            ' and Select returns every current row. Select skips rows marked Deleted.
            drRows = dtTable.Select(String.Join(" AND ", forWhereClause.ToArray))
            If drRows Is Nothing OrElse drRows.Length = 0 Then
                Return Nothing
            End If
            ' When several rows match, only the first one returned by Select is used. No match
            ' returns Nothing instead of raising an error.
            Return drRows(0)
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            Throw New ApplicationException("clsDbCookType.LookupDataRowFromTable: Error filtering data in table """ & _
                    "CookType" & """: " & exSQL.Message, exSQL)
        End Try
    End Function

    ''' <summary>
    ''' Selects a multiple records into a table from the "CookType" table.
    ''' </summary>
    ''' <returns>An instance of the clsDtCookType class</returns>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtCookType, ByVal ParamArray aspParams() As SqlParameter) As clsDtCookType
        Dim forWhereClause As New List(Of String)
        Dim sqlParam As SqlParameter
        Dim drRows() As clsDrCookType
        Dim drRow As clsDrCookType
        Dim rtnTable As clsDtCookType

        Try
            rtnTable = New clsDtCookType()

            ' The filter is built by the same type rules as in LookupDataRowFromTable.
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                If TypeOf sqlParam.Value Is String Then
                    forWhereClause.Add(sqlParam.ParameterName.Substring(1) & " = '" & _
                            CStr(sqlParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf sqlParam.Value Is Boolean Then
                    forWhereClause.Add(sqlParam.ParameterName.Substring(1) & " = " & _
                            CStr(CBool(sqlParam.Value)))
                ElseIf TypeOf sqlParam.Value Is Date Then
                    forWhereClause.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, _
                            sqlParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sqlParam.Value))
                ElseIf IsNumeric(sqlParam.Value) Then
                    forWhereClause.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, _
                            sqlParam.ParameterName.Substring(1) & " = {0}", sqlParam.Value))
                ElseIf TypeOf sqlParam.Value Is Guid Then
                    forWhereClause.Add(sqlParam.ParameterName.Substring(1) & " = '" & _
                            sqlParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & _
                            sqlParam.Value.GetType().ToString() & "' on field [" & _
                            sqlParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' With no parameters the filter is empty, so every current row is copied.
            drRows = dtTable.Select(String.Join(" AND ", forWhereClause.ToArray))

            If Not drRows Is Nothing Then
                For Each drRow In drRows
                    ' ImportRow copies each row into rtnTable. Changes made to the returned
                    ' rows do not affect dtTable.
                    rtnTable.ImportRow(drRow)
                Next
            End If
        Catch exSQL As System.Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            Throw New ApplicationException("clsDbCookType.LookupDataTableFromTable: Error filtering data in table """ & _
                    "CookType" & """: " & exSQL.Message, exSQL)
        End Try

        ' If no row matches, the result is an empty table, never Nothing.
        Return rtnTable
    End Function

#End Region

#Region "Column-To-Param Mapping Functions"

    ''' <summary>
    ''' Creates a new instance of a SqlParameter object for Column ["fldCookTypeCode"] 
    ''' having the value of the passed value.
    ''' </summary>
    Friend Shared Function ParamfldCookTypeCode(ByVal strfldCookTypeCode As String) As SqlParameter
        Return New SqlParameter() With _
                {.ParameterName = "@fldCookTypeCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldCookTypeCode}
    End Function

    ''' <summary>
    ''' Creates a new instance of a SqlParameter object for Column ["fldCookTypeCode"] 
    ''' having the value of the passed value, wrapped in % wildcards.
    ''' The Like characters %, _ and [ in the value will be escaped.
    ''' </summary>
    Friend Shared Function LikeParamfldCookTypeCode(ByVal strfldCookTypeCode As String) As SqlParameter
        ' The value is wrapped so that it matches anywhere in the column. For example, "50%"
        ' becomes "%50[%]%", where the brackets make the inner % literal. A Nothing argument
        ' fails on Replace before any parameter is made.
        Return New SqlParameter() With _
                {.ParameterName = "@fldCookTypeCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldCookTypeCode) & "%"}
    End Function

    ''' <summary>
    ''' Creates a new instance of a SqlParameter object for Column ["fldCookTypeDescription"] 
    ''' having the value of the passed value.
    ''' </summary>
    Friend Shared Function ParamfldCookTypeDescription(ByVal strfldCookTypeDescription As String) As SqlParameter
        Return New SqlParameter() With _
                {.ParameterName = "@fldCookTypeDescription", .SqlDbType = SqlDbType.VarChar, .Value = strfldCookTypeDescription}
    End Function

    ''' <summary>
    ''' Creates a new instance of a SqlParameter object for Column ["fldCookTypeDescription"] 
    ''' having the value of the passed value, wrapped in % wildcards.
    ''' The Like characters %, _ and [ in the value will be escaped.
    ''' </summary>
    Friend Shared Function LikeParamfldCookTypeDescription(ByVal strfldCookTypeDescription As String) As SqlParameter
        ' This follows the same wrapping and %, _ and [ escaping as LikeParamfldCookTypeCode.
        ' A Nothing argument fails on Replace.
        Return New SqlParameter() With _
                {.ParameterName = "@fldCookTypeDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldCookTypeDescription) & "%"}
    End Function

    ''' <summary>
    ''' Creates a new instance of a SqlParameter object for Column ["fldCookTypeActive"] 
    ''' having the value of the passed value.
    ''' </summary>
    Friend Shared Function ParamfldCookTypeActive(ByVal blnfldCookTypeActive As Boolean) As SqlParameter
        ' The value is sent as Bit. Because it is not a String, FillLike and FillLikeSort
        ' compare it with "=" rather than LIKE.
        Return New SqlParameter() With _
                {.ParameterName = "@fldCookTypeActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldCookTypeActive}
    End Function


#End Region

    Partial Friend Class clsDtCookType
        Inherits TypedTableBase(Of clsDrCookType)

        Private m_dcfldCookTypeCode As DataColumn
        Private m_dcfldCookTypeDescription As DataColumn
        Private m_dcfldCookTypeActive As DataColumn

        Public Event CookTypeRowChanging As CookTypeRowChangeEventHandler
        Public Event CookTypeRowChanged As CookTypeRowChangeEventHandler
        Public Event CookTypeRowDeleting As CookTypeRowChangeEventHandler
        Public Event CookTypeRowDeleted As CookTypeRowChangeEventHandler

        ''' <summary>
        ''' Creates a new instance of the clsDtCookType class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "CookType"
            ' InitClass runs between BeginInit and EndInit, so the table finishes initializing
            ' only once all of its setup is done.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' The source table must belong to a DataSet, because its DataSet's settings are
            ' read here. Only settings that differ from the DataSet's are copied. No columns
            ' or rows are copied.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The base constructor restores the table from serialized data, so only InitVars
            ' runs here and InitClass does not.
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldCookTypeCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldCookTypeCode
            End Get
        End Property

        Public ReadOnly Property fldCookTypeDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcfldCookTypeDescription
            End Get
        End Property

        Public ReadOnly Property fldCookTypeActiveColumn() As DataColumn
            Get
                Return Me.m_dcfldCookTypeActive
            End Get
        End Property

        ''' <summary>
        ''' Gets the number of rows in this DataTable.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count includes rows marked Deleted that have not been accepted yet.
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Accesses a specific row in the table
        ''' </summary>
        ''' <param name="index">The row number to access (zero-based index)</param>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrCookType
            Get
                ' An index outside 0 to Count - 1 throws instead of returning Nothing.
                Return CType(Me.Rows(index), clsDrCookType)
            End Get
        End Property

    End Class  ' clsDtCookType

End Class
