Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbCreditLines

    #Region "Public methods"


#Region "Fill - Various"
    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Fetches one instance (row) of CreditLine information from the database, sorted
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to place CreditLine information into</param>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <param name="intCreditLineID">Primary key of the CreditLines table</param>
    '''
    '''*******************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intCreditLineID As Integer)

        ' Anything thrown inside this Try, including the ArgumentException from CheckedOrderBy,
        ' reaches the caller as an ApplicationException that holds the original as InnerException.
        ' ThreadAbortException is the one exception re-thrown unwrapped. All fill variants use the
        ' same "clsRalbetoDbCreditLines.Fill" prefix in their messages.
        Try

            ' The sort expression is pasted into the SQL text, so it has to pass CheckedOrderBy
            ' before it is appended. Only the ID goes in as a parameter.
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity]," _
                & " [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]" _
                & " WHERE [CreditLineID] = @CreditLineID ORDER BY " & CheckedOrderBy(strOrderBy)

            'Open a new connection, do the Fill and dispose of the connection
            Using cn As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' This overload owns its connection: it opens one from the global connection
                ' string, and the Using block disposes of it even if Fill throws.
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)

                    ' The timeout is in seconds, so 15 is half the ADO.NET default of 30. Every
                    ' command in this class uses the same value.
                    cm.CommandTimeout = 15

                    ' Set parameters
                    cm.Parameters.AddWithValue("@CreditLineID", intCreditLineID)

                    ' Fill data
                    Using da As New SqlDataAdapter(cm)
                        ' Rows are added to the "CreditLines" table of the DataSet, which is
                        ' created if it is missing. Rows already there stay. If that table has a
                        ' primary key, a row with the same key is refreshed instead of being added
                        ' twice.
                        da.Fill(dsDataSet, "CreditLines")
                    End Using

                End Using
                cn.Close()

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' No need to do anything, just re-throw

            Throw

        Catch ex As Exception

            ' Re-throw error
            Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: " _
                    & "Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Sub

    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Fetches all instances (rows) of CreditLine information from the database
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to place CreditLine information into</param>
    ''' <param name="scConnection">Open connection to use</param>
    '''
    '''*******************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        ' The SELECT has no WHERE clause, so every row of CreditLines is loaded.
        Const strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity]," _
            & " [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
        ' The caller owns scConnection, and this method never disposes of it. DataAdapter.Fill
        ' opens a closed connection and closes it again afterwards, but leaves an open one open.
        Try

            ' If scConnection has a pending transaction, a command without that transaction throws
            ' when it runs. On such a connection, use the overloads that take stTransaction.
            Using cm As New SqlCommand(strSQL, scConnection)

                cm.CommandTimeout = 15

                ' Fill data
                Using da As New SqlDataAdapter(cm)
                    ' As in every overload, the rows are merged into the "CreditLines" table, so
                    ' calling this twice without clearing the table gives each row twice unless
                    ' the table has a primary key.
                    da.Fill(dsDataSet, "CreditLines")
                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' No need to do anything, just re-throw

            Throw

        Catch ex As Exception

            ' Re-throw error
            Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: " _
                    & "Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Sub

    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Fetches all instances (rows) of CreditLine information from the database, sorted
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to place CreditLine information into</param>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <param name="scConnection">Open connection to use</param>
    '''
    '''*******************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        Try

            ' The sort expression is checked and then pasted in after ORDER BY. There is no WHERE
            ' clause, so all rows are returned in that order.
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity]," _
                & " [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]" _
                & " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using cm As New SqlCommand(strSQL, scConnection)

                cm.CommandTimeout = 15

                ' Fill data
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "CreditLines")
                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' No need to do anything, just re-throw

            Throw

        Catch ex As Exception

            ' Re-throw error
            Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: " _
                    & "Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Sub

    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Fetches one or more instances (rows) of CreditLine information from the database
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to place CreditLine information into</param>
    ''' <param name="scConnection">Open connection to use</param>
    ''' <param name="aspParams">Column values to filter on (names with leading '@')</param>
    '''
    '''*******************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' With no parameters the loop adds nothing, no WHERE is written and every row is returned.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity]," _
                & " [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"

            ' Build the where clause
            For Each spParam In aspParams
                ' This name check runs inside the Try, so a bad name reaches the caller wrapped in
                ' the ApplicationException below. The check looks only at the leading '@'.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with its '@' taken off. For example,
                ' "@CreditID" gives "[CreditID] = @CreditID". The name must therefore match a
                ' column of CreditLines, or the server rejects the query.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Conditions are joined with AND, so a row must match every parameter. Two parameters,
            ' "@CreditID" and "@ProductID", give "WHERE [CreditID] = @CreditID AND [ProductID] =
            ' @ProductID".
            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' The SqlParameter objects passed in are added to this command's collection as they
            ' are, not copied. A SqlParameter that already belongs to another command's collection
            ' cannot be added here.
            Using cm As New SqlCommand(strSQL, scConnection)

                cm.CommandTimeout = 15

                ' Set parameters
                cm.Parameters.AddRange(aspParams)

                ' Fill data
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "CreditLines")
                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' No need to do anything, just re-throw

            Throw

        Catch ex As Exception

            ' Re-throw error
            Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: " _
                    & "Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Sub

    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Fetches one or more instances (rows) of CreditLine information from the database, sorted
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to place CreditLine information into</param>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <param name="scConnection">Open connection to use</param>
    ''' <param name="aspParams">Column values to filter on (names with leading '@')</param>
    '''
    '''*******************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' This works like the filtered Fill, with an ORDER BY added after the WHERE clause.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity]," _
                & " [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"

            ' Build the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' ORDER BY must come after WHERE, so it is added only once the filter has been built.
            strSQL = strSQL & " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using cm As New SqlCommand(strSQL, scConnection)

                cm.CommandTimeout = 15

                ' Set parameters
                cm.Parameters.AddRange(aspParams)

                ' Fill data
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "CreditLines")
                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' No need to do anything, just re-throw

            Throw

        Catch ex As Exception

            ' Re-throw error
            Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: " _
                    & "Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Sub

    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Fetches one or more instances (rows) of CreditLine information from the database,
    ''' matching string values with LIKE
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to place CreditLine information into</param>
    ''' <param name="scConnection">Open connection to use</param>
    ''' <param name="aspParams">Column values to filter on (names with leading '@')</param>
    '''
    '''*******************************************************************************
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity]," _
                & " [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"

            ' Build the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a value of type String is matched with LIKE. Numbers, dates, DBNull and
                ' Nothing are matched with "=".
                If TypeOf spParam.Value Is String Then
                    ' With LIKE, the caller puts the wildcards in the value. "%widget%" matches
                    ' anywhere in the column, while "widget" with no wildcard only matches the
                    ' whole value.
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using cm As New SqlCommand(strSQL, scConnection)

                cm.CommandTimeout = 15

                ' Set parameters
                cm.Parameters.AddRange(aspParams)

                ' Fill data
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "CreditLines")
                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' No need to do anything, just re-throw

            Throw

        Catch ex As Exception

            ' Re-throw error
            Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: " _
                    & "Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Sub

    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Fetches one or more instances (rows) of CreditLine information from the database,
    ''' matching string values with LIKE, sorted
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to place CreditLine information into</param>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <param name="scConnection">Open connection to use</param>
    ''' <param name="aspParams">Column values to filter on (names with leading '@')</param>
    '''
    '''*******************************************************************************
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' This works like FillLike, with an ORDER BY added after the WHERE clause.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity]," _
                & " [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"

            ' Build the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' As in FillSort, ORDER BY is added only after the WHERE clause is complete.
            strSQL = strSQL & " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using cm As New SqlCommand(strSQL, scConnection)

                cm.CommandTimeout = 15

                ' Set parameters
                cm.Parameters.AddRange(aspParams)

                ' Fill data
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "CreditLines")
                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' No need to do anything, just re-throw

            Throw

        Catch ex As Exception

            ' Re-throw error
            Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: " _
                    & "Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Sub

    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Fetches one instance (row) of CreditLine information from the database
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to place CreditLine information into</param>
    ''' <param name="scConnection">Open connection to use</param>
    ''' <param name="intCreditLineID">Primary key of the CreditLines table</param>
    '''
    '''*******************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intCreditLineID As Integer)

        ' The ID goes in as a parameter, so the text is constant. The result is at most one row,
        ' and zero rows if no line has that ID, which is not an error.
        Const strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity]," _
            & " [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]" _
            & " WHERE [CreditLineID] = @CreditLineID"
        Try

            Using cm As New SqlCommand(strSQL, scConnection)

                cm.CommandTimeout = 15

                ' Set parameters
                cm.Parameters.AddWithValue("@CreditLineID", intCreditLineID)

                ' Fill data
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "CreditLines")
                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' No need to do anything, just re-throw

            Throw

        Catch ex As Exception

            ' Re-throw error
            Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: " _
                    & "Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Sub

    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Fetches one instance (row) of CreditLine information from the database, sorted
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to place CreditLine information into</param>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <param name="scConnection">Open connection to use</param>
    ''' <param name="intCreditLineID">Primary key of the CreditLines table</param>
    '''
    '''*******************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intCreditLineID As Integer)

        ' The result is a single row, so the ORDER BY adds nothing to the result. It still runs
        ' the sort expression through CheckedOrderBy and the server.
        Try

            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity]," _
                & " [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]" _
                & " WHERE [CreditLineID] = @CreditLineID ORDER BY " & CheckedOrderBy(strOrderBy)

            Using cm As New SqlCommand(strSQL, scConnection)

                cm.CommandTimeout = 15

                ' Set parameters
                cm.Parameters.AddWithValue("@CreditLineID", intCreditLineID)

                ' Fill data
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "CreditLines")
                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' No need to do anything, just re-throw

            Throw

        Catch ex As Exception

            ' Re-throw error
            Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: " _
                    & "Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Sub

    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Fetches all instances (rows) of CreditLine information from the database
    ''' within a transaction
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to place CreditLine information into</param>
    ''' <param name="scConnection">Open connection to use</param>
    ''' <param name="stTransaction">Transaction to use</param>
    '''
    '''*******************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        ' stTransaction must belong to scConnection. If it belongs to another connection, or has
        ' already been committed or rolled back, the command throws when Fill runs it.
        Const strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity]," _
            & " [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
        Try

            ' Because the read runs inside the caller's transaction, it sees that transaction's
            ' uncommitted changes to CreditLines.
            Using cm As New SqlCommand(strSQL, scConnection, stTransaction)

                cm.CommandTimeout = 15

                ' Fill data
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "CreditLines")
                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' No need to do anything, just re-throw

            Throw

        Catch ex As Exception

            ' Re-throw error
            Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: " _
                    & "Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Sub

    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Fetches all instances (rows) of CreditLine information from the database
    ''' within a transaction, sorted
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to place CreditLine information into</param>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <param name="scConnection">Open connection to use</param>
    ''' <param name="stTransaction">Transaction to use</param>
    '''
    '''*******************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try

            ' This is the same as the non-transaction FillSort, except that the command is
            ' enlisted in stTransaction.
            Dim strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity]," _
                & " [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]" _
                & " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using cm As New SqlCommand(strSQL, scConnection, stTransaction)

                cm.CommandTimeout = 15

                ' Fill data
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "CreditLines")
                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' No need to do anything, just re-throw

            Throw

        Catch ex As Exception

            ' Re-throw error
            Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: " _
                    & "Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Sub

    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Fetches one or more instances (rows) of CreditLine information from the database
    ''' within a transaction
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to place CreditLine information into</param>
    ''' <param name="scConnection">Open connection to use</param>
    ''' <param name="stTransaction">Transaction to use</param>
    ''' <param name="aspParams">Column values to filter on (names with leading '@')</param>
    '''
    '''*******************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' This is the filtered Fill run inside stTransaction. The rules for parameter names and
        ' AND joining are the same.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity]," _
                & " [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"

            ' Build the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using cm As New SqlCommand(strSQL, scConnection, stTransaction)

                cm.CommandTimeout = 15

                ' Set parameters
                cm.Parameters.AddRange(aspParams)

                ' Fill data
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "CreditLines")
                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' No need to do anything, just re-throw

            Throw

        Catch ex As Exception

            ' Re-throw error
            Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: " _
                    & "Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Sub

    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Fetches one or more instances (rows) of CreditLine information from the database
    ''' within a transaction, sorted
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to place CreditLine information into</param>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <param name="scConnection">Open connection to use</param>
    ''' <param name="stTransaction">Transaction to use</param>
    ''' <param name="aspParams">Column values to filter on (names with leading '@')</param>
    '''
    '''*******************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' This is the filtered FillSort run inside stTransaction.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity]," _
                & " [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"

            ' Build the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using cm As New SqlCommand(strSQL, scConnection, stTransaction)

                cm.CommandTimeout = 15

                ' Set parameters
                cm.Parameters.AddRange(aspParams)

                ' Fill data
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "CreditLines")
                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' No need to do anything, just re-throw

            Throw

        Catch ex As Exception

            ' Re-throw error
            Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: " _
                    & "Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Sub

    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Fetches one or more instances (rows) of CreditLine information from the database
    ''' within a transaction, matching string values with LIKE
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to place CreditLine information into</param>
    ''' <param name="scConnection">Open connection to use</param>
    ''' <param name="stTransaction">Transaction to use</param>
    ''' <param name="aspParams">Column values to filter on (names with leading '@')</param>
    '''
    '''*******************************************************************************
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' This is FillLike run inside stTransaction. String values still use LIKE and other values
        ' use "=".
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity]," _
                & " [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"

            ' Build the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using cm As New SqlCommand(strSQL, scConnection, stTransaction)

                cm.CommandTimeout = 15

                ' Set parameters
                cm.Parameters.AddRange(aspParams)

                ' Fill data
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "CreditLines")
                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' No need to do anything, just re-throw

            Throw

        Catch ex As Exception

            ' Re-throw error
            Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: " _
                    & "Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Sub

    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Fetches one or more instances (rows) of CreditLine information from the database
    ''' within a transaction, matching string values with LIKE, sorted
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to place CreditLine information into</param>
    ''' <param name="strOrderBy">Sort expression</param>
    ''' <param name="scConnection">Open connection to use</param>
    ''' <param name="stTransaction">Transaction to use</param>
    ''' <param name="aspParams">Column values to filter on (names with leading '@')</param>
    '''
    '''*******************************************************************************
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' This is FillLikeSort run inside stTransaction.
        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSQL = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity]," _
                & " [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"

            ' Build the where clause
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            strSQL = strSQL & " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using cm As New SqlCommand(strSQL, scConnection, stTransaction)

                cm.CommandTimeout = 15

                ' Set parameters
                cm.Parameters.AddRange(aspParams)

                ' Fill data
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "CreditLines")
                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' No need to do anything, just re-throw

            Throw

        Catch ex As Exception

            ' Re-throw error
            Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: " _
                    & "Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Sub

    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Fetches one instance (row) of CreditLine information from the database
    ''' within a transaction
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to place CreditLine information into</param>
    ''' <param name="scConnection">Open connection to use</param>
    ''' <param name="stTransaction">Transaction to use</param>
    ''' <param name="intCreditLineID">Primary key of the CreditLines table</param>
    '''
    '''*******************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCreditLineID As Integer)

        ' This is the single-row Fill by ID run inside stTransaction.
        Const strSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity]," _
            & " [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]" _
            & " WHERE [CreditLineID] = @CreditLineID"
        Try

            Using cm As New SqlCommand(strSQL, scConnection, stTransaction)

                cm.CommandTimeout = 15

                ' Set parameters
                cm.Parameters.AddWithValue("@CreditLineID", intCreditLineID)

                ' Fill data
                Using da As New SqlDataAdapter(cm)
                    da.Fill(dsDataSet, "CreditLines")
                End Using

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' No need to do anything, just re-throw

            Throw

        Catch ex As Exception

            ' Re-throw error
            Throw New ApplicationException("clsRalbetoDbCreditLines.Fill: " _
                    & "Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Sub

    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Allows only column names, brackets, dots, commas and sort directions in a
    ''' sort expression
    ''' </summary>
    ''' <param name="strOrderBy">Sort expression</param>
    '''
    '''*******************************************************************************
    Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String

        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then
            Return "(SELECT NULL)"
        End If

        ' The pattern allows column names, each with an optional ASC or DESC, and nothing else.
        ' "[ProductID] DESC, CreditLineID" passes. Anything with a semicolon, quote, hyphen or
        ' parenthesis, such as "ProductID; DELETE", fails.
        If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If

        ' The expression is returned exactly as given, not trimmed or rebuilt, so column names and
        ' ASC/DESC keep the caller's spelling.
        Return strOrderBy
    End Function


#End Region

#Region "Delete - Various"
    '''*******************************************************************************
    ''' 
    ''' <summary>
    ''' Deletes a row from the CreditLine table in the database
    ''' </summary>
    ''' <param name="intCreditLineID">Primary key of the CreditLines table</param>
    '''
    '''*******************************************************************************
    Friend Shared Sub Delete(ByVal intCreditLineID As Integer)

        ' Delete data

        Const strSQL As String = "DELETE FROM [CreditLines] WHERE" _
            & " [CreditLineID] = @CreditLineID"
        ' Failures are wrapped in an ApplicationException with a "Delete" prefix and the original
        ' as InnerException. ThreadAbortException passes through unwrapped.
        Try


            'Open a new connection, do the Delete and dispose of the connection
            Using cn As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Like the ID-based FillSort, this opens and disposes of its own connection. It
                ' cannot take part in a caller's transaction.
                cn.Open()
                ' The row count from ExecuteNonQuery is not checked. An ID that matches no row
                ' deletes nothing and raises no error.
                Using cm As New SqlCommand(strSQL, cn)

                    cm.CommandTimeout = 15


                    ' Set parameters
                    cm.Parameters.AddWithValue("@CreditLineID", intCreditLineID)

                    ' Execute command
                    cm.ExecuteNonQuery()

                End Using
                cn.Close()

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' No need to do anything, just re-throw

            Throw

        Catch ex As Exception

            ' Re-throw error
            Throw New ApplicationException("clsRalbetoDbCreditLines.Delete: " _
                    & "Error deleting data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#End Region

End Class
