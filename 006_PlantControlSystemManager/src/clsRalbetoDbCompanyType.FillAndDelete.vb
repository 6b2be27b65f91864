' Reads rows of the CompanyType table into a caller's DataSet and deletes rows from it, through
' overloads that differ in who supplies the connection, whether a transaction is joined, how rows
' are filtered and whether an ORDER BY is added. Every fill selects the same three columns and
' loads them into a DataSet table named CompanyType with a SqlDataAdapter. Filters come either
' from a Short bound as @CompanyTypeID or from caller SqlParameters whose names double as column
' names, and sorted variants append the result of OrderByTerm after ORDER BY. Overloads with a
' SqlConnection argument use the caller's connection, while the key-based FillSort at the top and
' both Delete methods open and dispose their own from
' modGlobals.Connection.RalbetoConnectionString. All methods rethrow ThreadAbortException
' unchanged and wrap any other failure in an ApplicationException that keeps the original as
' InnerException.
Option Strict On

Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Reflection
Partial Friend NotInheritable Class clsRalbetoDbCompanyType

#Region "Fill Functions"


#Region "FillSort"


    ''' <summary>
    ''' Loads the rows whose CompanyTypeID equals shtCompanyTypeID, sorted by the OrderByTerm
    ''' result, on a connection this method opens and disposes itself; because the caller passes no
    ''' connection, this read cannot take part in a caller's transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal shtCompanyTypeID As Short)
        Try
            ' strOrderBy is appended as raw SQL text, not as a parameter.
            Dim strSqlSelect As String = _
  "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
  "FROM [CompanyType] " & _
  "WHERE [CompanyTypeID] = @CompanyTypeID " & _
    "ORDER BY " & OrderByTerm(strOrderBy)

            ' The Using block disposes the connection even when Open, the query or Fill throws, so
            ' the connection is released on failure although the Close call below only runs on
            ' success.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSqlSelect, scConnection)
                    '..Set command timeout
                    scCommand.CommandTimeout = 15
                    '..Add parameters
                    scCommand.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                    Using daDataAdapter As New SqlDataAdapter(scCommand)
                        ' Fill adds the result rows to the DataSet table named CompanyType,
                        ' creating that table and its three columns if the DataSet lacks it; rows
                        ' already there stay, so a second call without clearing appends again
                        ' unless the table has a primary key, in which case matching rows are
                        ' refreshed.
                        daDataAdapter.Fill(dsDataSet, "CompanyType")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException gets its own handler so that the general handler below does not
            ' wrap it in an ApplicationException.
            Throw
        Catch ex As Exception
            ' Wraps every other failure, such as a bad connection string, a timeout or a SQL
            ' error, keeping it as InnerException; every fill overload uses this same
            ' clsRalbetoDbCompanyType.Fill message prefix, so the stack trace rather than the
            ' message shows which overload failed.
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Fill: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row of CompanyType, unfiltered and in whatever order the server returns them,
    ''' through the caller's connection. SqlDataAdapter.Fill opens a closed connection and closes it
    ''' again afterwards but leaves an already open one open, so the caller may pass either.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Try
            Const strSqlSelect As String = _
  "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
  "FROM [CompanyType]"

            Using scCommand As New SqlCommand(strSqlSelect, scConnection)
                ' CommandTimeout is in seconds; 15 is half the ADO.NET default of 30, and a query
                ' running longer raises a SqlException that the catch below wraps.
                scCommand.CommandTimeout = 15

                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "CompanyType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Fill: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same unfiltered read as the overload above but with an ORDER BY built from
    ''' OrderByTerm(strOrderBy); the SQL is held in a variable rather than a Const because that term
    ''' is known only at run time.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            Dim strSqlSelect As String = _
  "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
  "FROM [CompanyType] " & _
    "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSqlSelect, scConnection)
                scCommand.CommandTimeout = 15

                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "CompanyType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Fill: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Fill by Parameters"

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Const strSqlSelect As String = _
  "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
  "FROM [CompanyType]"

            Dim lstWhereClause As New List(Of String)
            '..Need to build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                ' The leading @ is required because the name is used verbatim as the SQL
                ' placeholder; the ApplicationException thrown here is caught by this method's own
                ' handler and rethrown wrapped, so callers see it as the InnerException.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips @ from both ends before the name is bracketed as a column, so
                ' @CompanyTypeID becomes [CompanyTypeID]; names are not checked against the
                ' selected columns, so an unknown column only surfaces as a SQL error when Fill
                ' runs.
                lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            Dim strSqlCommand As String = strSqlSelect
            ' Joining with AND means every condition must hold; this overload has no way to
            ' express OR between parameters.
            If lstWhereClause.Count > 0 Then strSqlCommand &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 15
                ' AddRange attaches the caller's own SqlParameter objects to this command, and
                ' ADO.NET refuses to add a SqlParameter that is already held by another command's
                ' parameter collection.
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "CompanyType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Fill: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the column-equality filter above with a sort; ORDER BY is appended after the
    ''' optional WHERE, so with no parameters the statement is the plain SELECT followed directly by
    ''' ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Const strSqlSelect As String = _
  "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
  "FROM [CompanyType]"

            Dim lstWhereClause As New List(Of String)
            '..Need to build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            Dim strSqlCommand As String = strSqlSelect
            If lstWhereClause.Count > 0 Then strSqlCommand &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
            strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "CompanyType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Fill: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "FillLike and FillLikeSort"

    ''' <summary>
    ''' Works like the equality filter, except that a parameter whose Value is a String is compared
    ''' with LIKE, so wildcards belong in the value: "Sup%" matches descriptions beginning with Sup,
    ''' while "Sup" matches only that exact text. Other values, including Nothing and DBNull, keep
    ''' the = comparison.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Const strSqlSelect As String = _
  "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
  "FROM [CompanyType]"

            Dim lstWhereClause As New List(Of String)
            '..Need to build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice follows the runtime type of Value, not the parameter's declared
                ' DbType, so a parameter typed as text but holding a number still gets =.
                If TypeOf (spParam.Value) Is String Then
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            Dim strSqlCommand As String = strSqlSelect
            If lstWhereClause.Count > 0 Then strSqlCommand &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "CompanyType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Fill: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sorted form of FillLike: the same LIKE-for-strings and =-for-everything-else rule, with the
    ''' OrderByTerm result appended after the optional WHERE.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Const strSqlSelect As String = _
  "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
  "FROM [CompanyType]"

            Dim lstWhereClause As New List(Of String)
            '..Need to build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            Dim strSqlCommand As String = strSqlSelect
            If lstWhereClause.Count > 0 Then strSqlCommand &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
            strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "CompanyType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Fill: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Fill by PrimaryKey"

    ''' <summary>
    ''' Loads rows whose CompanyTypeID equals the given Short through the caller's connection;
    ''' AddWithValue infers SmallInt from the Short. A key with no match adds no rows and raises no
    ''' error, so callers must check the table's row count themselves.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal shtCompanyTypeID As Short)
        Try
            Const strSqlSelect As String = _
  "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
  "FROM [CompanyType] " & _
  "WHERE [CompanyTypeID] = @CompanyTypeID"

            Using scCommand As New SqlCommand(strSqlSelect, scConnection)
                '..Set command timeout
                scCommand.CommandTimeout = 15
                '..Add parameters
                scCommand.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "CompanyType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Fill: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal shtCompanyTypeID As Short)
        Try
            Dim strSqlSelect As String = _
  "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
  "FROM [CompanyType] " & _
  "WHERE [CompanyTypeID] = @CompanyTypeID " & _
    "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSqlSelect, scConnection)
                '..Set command timeout
                scCommand.CommandTimeout = 15
                '..Add parameters
                scCommand.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "CompanyType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Fill: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Fill by Transaction"

    ''' <summary>
    ''' Transaction overloads start here: SqlClient throws InvalidOperationException when a command
    ''' runs on a connection with a pending local transaction unless the command is bound to that
    ''' transaction, so these overloads take stTransaction and pass it to the command.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Const strSqlSelect As String = _
  "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
  "FROM [CompanyType]"

            ' The constructor sets both Connection and Transaction; stTransaction must belong to
            ' scConnection and the connection must already be open, otherwise SqlClient rejects
            ' the command when Fill executes it.
            Using scCommand As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "CompanyType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Fill: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unfiltered, sorted read inside the caller's transaction; nothing here commits or rolls back,
    ''' so ending the transaction stays with the caller.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSqlSelect As String = _
  "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
  "FROM [CompanyType] " & _
    "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "CompanyType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Fill: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Column-equality filter from aspParams run inside stTransaction, so rows the same transaction
    ''' inserted or changed but has not committed are visible to it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Const strSqlSelect As String = _
  "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
  "FROM [CompanyType]"

            Dim lstWhereClause As New List(Of String)
            '..Need to build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            Dim strSqlCommand As String = strSqlSelect
            If lstWhereClause.Count > 0 Then strSqlCommand &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "CompanyType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Fill: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction form of the filtered, sorted read; the statement is built as SELECT, then the
    ''' optional WHERE, then ORDER BY, the only order SQL accepts.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Const strSqlSelect As String = _
  "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
  "FROM [CompanyType]"

            Dim lstWhereClause As New List(Of String)
            '..Need to build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            Dim strSqlCommand As String = strSqlSelect
            If lstWhereClause.Count > 0 Then strSqlCommand &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
            strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "CompanyType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Fill: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE-for-strings filter inside the caller's transaction; with no parameters it loads every
    ''' row, just as the unfiltered transaction Fill does.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Const strSqlSelect As String = _
  "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
  "FROM [CompanyType]"

            Dim lstWhereClause As New List(Of String)
            '..Need to build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            Dim strSqlCommand As String = strSqlSelect
            If lstWhereClause.Count > 0 Then strSqlCommand &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "CompanyType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Fill: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Const strSqlSelect As String = _
  "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
  "FROM [CompanyType]"

            Dim lstWhereClause As New List(Of String)
            '..Need to build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            Dim strSqlCommand As String = strSqlSelect
            If lstWhereClause.Count > 0 Then strSqlCommand &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")
            strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "CompanyType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Fill: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Fill by PrimaryKey and Transaction"

    ''' <summary>
    ''' Key lookup inside the caller's transaction; it sees that transaction's uncommitted changes,
    ''' and as with the other transaction overloads the connection must be open before this call.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal shtCompanyTypeID As Short)
        Try
            Const strSqlSelect As String = _
  "SELECT [CompanyTypeID], [CompanyTypeDesc], [CompanyTypeInactive] " & _
  "FROM [CompanyType] " & _
  "WHERE [CompanyTypeID] = @CompanyTypeID"

            Using scCommand As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                '..Set command timeout
                scCommand.CommandTimeout = 15
                '..Add parameters
                scCommand.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                Using daDataAdapter As New SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "CompanyType")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Fill: Error retrieving data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#End Region

#Region "Delete Functions"

    ''' <summary>
    ''' Deletes rows whose CompanyTypeID equals the key on a connection opened here, so the delete
    ''' commits on its own and cannot be rolled back with any caller's transaction. A key with no
    ''' matching row deletes nothing and raises no error, because the affected-row count from
    ''' ExecuteNonQuery is discarded.
    ''' </summary>
    Friend Shared Sub Delete(ByVal shtCompanyTypeID As Short)
        Try
            Const strSql_Delete As String = _
  "DELETE FROM [CompanyType] " & _
  "WHERE [CompanyTypeID] = @CompanyTypeID"
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql_Delete, scConnection)
                    '..Set command timeout
                    scCommand.CommandTimeout = 15
                    '..Add parameters
                    scCommand.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
                    ' A constraint violation such as a referencing foreign key raises a
                    ' SqlException here, which the catch wraps under the Delete message prefix.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Delete: Error deleting data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes rows matching every column-equality condition built from aspParams, in the same way
    ''' as the filtered Fill overloads; with no parameters no WHERE is added and the statement
    ''' removes every row in CompanyType.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Const strSqlDelete As String = _
  "DELETE FROM [CompanyType]"
            Dim lstWhereClause As New List(Of String)

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' Parameter names are validated after Open, so a name without @ throws while the
                ' connection is open, and the Using block disposes it as the exception leaves.
                scConnection.Open()
                '..Need to build the WHERE clause
                For Each spParam As SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next
                Dim strSqlCommand As String = strSqlDelete
                If lstWhereClause.Count > 0 Then strSqlCommand &= " WHERE " & Join(lstWhereClause.ToArray, " AND ")

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    ' The delete runs as one statement, so either all matching rows are removed
                    ' or, on error, none are.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbCompanyType.Delete: Error deleting data from table ""CompanyType"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
