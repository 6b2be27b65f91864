' Reads rows of the MSAGrade table, always the same three columns, through two families of shared
' methods. The functions run on a connection and transaction that the caller owns, and each
' returns a new clsDsMSAGrade. The Fill subs open their own connection from
' Connection.PcsConnectionString, run with no transaction, and load rows into a DataSet the caller
' passes in. Filtered variants turn SqlParameter names into a WHERE clause. Sort variants add an
' ORDER BY clause that CheckMSAGradeOrderBy screens first. Each method rethrows a thread abort
' unchanged and wraps any other failure in an ApplicationException that keeps the original as its
' inner exception.
Option Strict On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSAGrade

#Region " Public Methods "

    ''' <summary>
    ''' Returns every row of MSAGrade in the order given by strOrderBy, inside the caller's
    ''' transaction. The transaction must belong to scConnection, because SqlCommand refuses to run
    ''' on a connection with a pending local transaction unless that transaction is set on the
    ''' command. The connection and transaction are never opened, committed or closed here, so their
    ''' lifetime stays with the caller.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) As clsDsMSAGrade
        ' The order-by check runs inside this Try. A rejected clause therefore reaches the caller
        ' wrapped in the ApplicationException below, with its own text appended after the table
        ' message.
        Try
            'Build the sql statement
            Dim strSQL As String = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]" _
                & " ORDER BY " & CheckMSAGradeOrderBy(strOrderBy)
            'Create sql command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds, set explicitly on every command in this class. It bounds the
                ' SELECT that the adapter runs.
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' A new typed data set is created on each call, so results never mix with rows
                    ' from an earlier call.
                    Dim dsDataSet As New clsDsMSAGrade
                    'Execute the statement and fill the data set
                    daAdapter.Fill(dsDataSet, "MSAGrade")
                    ' Returning from inside both Using blocks disposes the adapter and the command
                    ' first. The data set is disconnected and stays usable afterwards.
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed through unchanged so it keeps its own type instead of being
            ' wrapped by the handler below.
            Throw
        Catch ex As Exception
            ' Only the message of the original exception is copied into the new text; the
            ' exception itself is kept as InnerException for the full stack.
            Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: " & _
                "Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose columns equal all the given parameter values, combined with AND,
    ''' inside the caller's transaction. Each parameter name must be a column name with a leading
    ''' '@'. With no parameters there is no WHERE clause and the whole table is returned.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAGrade
        Try
            'Build the sql statement
            Dim strSql As String
            strSql = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
            'Create the param/where clause list for the query
            Dim strParamWhereClauseList As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' Names are checked before the command exists. This exception is raised inside the
                ' Try, so the caller receives it wrapped a second time, with the table message in
                ' front.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name to get the column, and the untouched
                ' name becomes the placeholder. For example, "@fldMSAGradeActive" gives
                ' "[fldMSAGradeActive] = @fldMSAGradeActive". A name that matches no column is
                ' detected only when SQL Server runs the statement. A Value of DBNull.Value still
                ' uses "=", which matches no rows under the default ANSI_NULLS setting.
                strParamWhereClauseList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            'Add the param/where clause to the sql statement
            If strParamWhereClauseList.Count > 0 Then
                ' Two parameters, "@fldMSAGradeActive" then "@fldMSAGradeID", give " WHERE
                ' [fldMSAGradeActive] = @fldMSAGradeActive AND [fldMSAGradeID] = @fldMSAGradeID".
                ' The clauses follow the argument order.
                strSql &= " WHERE " & Join(strParamWhereClauseList.ToArray, " AND ")
            End If
            'Create sql command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The same SqlParameter objects supply the values for the placeholders built
                ' above. A SqlParameter can belong to only one SqlParameterCollection, so objects
                ' already added to another command raise an ArgumentException here.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsDataSet As New clsDsMSAGrade
                    'Execute the statement and fill the data set
                    daAdapter.Fill(dsDataSet, "MSAGrade")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: " & _
                "Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter of the ParamArray GetDataSet with the screened ORDER BY of the
    ''' two-argument GetDataSetSort, in the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAGrade
        Try
            'Build the sql statement
            Dim strSql As String
            strSql = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
            'Create the param/where clause list for the query
            Dim strParamWhereClauseList As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column-to-placeholder mapping matches GetDataSet: "@fldMSAGradeID" becomes
                ' "[fldMSAGradeID] = @fldMSAGradeID".
                strParamWhereClauseList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            'Add the param/where clause to the sql statement
            If strParamWhereClauseList.Count > 0 Then
                strSql &= " WHERE " & Join(strParamWhereClauseList.ToArray, " AND ")
            End If
            ' ORDER BY goes after WHERE because SQL Server requires that order. The statement ends
            ' with the text that CheckMSAGradeOrderBy returns.
            strSql &= " ORDER BY " & CheckMSAGradeOrderBy(strOrderBy)
            'Create sql command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Parameters are attached after the full statement is built; their values never
                ' enter the SQL text.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsDataSet As New clsDsMSAGrade
                    'Execute the statement and fill the data set
                    daAdapter.Fill(dsDataSet, "MSAGrade")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: " & _
                "Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like the ParamArray GetDataSet, except that string-valued parameters are compared with
    ''' LIKE. No wildcards are added, so the caller puts '%' or '_' into the value itself. Any '%'
    ''' or '_' already in the text is treated as a wildcard.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAGrade
        Try
            'Build the sql statement
            Dim strSql As String
            strSql = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
            'Create the param/where clause list for the query
            Dim strParamWhereClauseList As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on DbType. A number, a
                ' Boolean or DBNull.Value uses "=". For "@fldMSAGradeDescription" with Value "A%",
                ' the clause is "[fldMSAGradeDescription] LIKE @fldMSAGradeDescription", which
                ' matches descriptions starting with A.
                If TypeOf spParam.Value Is String Then
                    strParamWhereClauseList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParamWhereClauseList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add the param/where clause to the sql statement
            If strParamWhereClauseList.Count > 0 Then
                ' Mixed clauses are joined with AND, for example "[fldMSAGradeDescription] LIKE
                ' @fldMSAGradeDescription AND [fldMSAGradeActive] = @fldMSAGradeActive".
                strSql &= " WHERE " & Join(strParamWhereClauseList.ToArray, " AND ")
            End If
            'Create sql command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The string values go to the server as parameters, so only the LIKE pattern
                ' inside them is interpreted, never the SQL text.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsDataSet As New clsDsMSAGrade
                    'Execute the statement and fill the data set
                    daAdapter.Fill(dsDataSet, "MSAGrade")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: " & _
                "Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the LIKE filtering of GetDataSetLike plus the screened ORDER BY, in the caller's
    ''' transaction. The WHERE clause is built first and the sort clause is appended after it.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAGrade
        Try
            'Build the sql statement
            Dim strSql As String
            strSql = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
            'Create the param/where clause list for the query
            Dim strParamWhereClauseList As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strParamWhereClauseList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParamWhereClauseList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add the param/where clause to the sql statement
            If strParamWhereClauseList.Count > 0 Then
                strSql &= " WHERE " & Join(strParamWhereClauseList.ToArray, " AND ")
            End If
            ' An empty aspParams leaves no WHERE clause, and the string then goes straight from
            ' the SELECT to ORDER BY.
            strSql &= " ORDER BY " & CheckMSAGradeOrderBy(strOrderBy)
            'Create sql command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Each string parameter must already carry its wildcards when it is added, because
                ' the clause text above is fixed by this point.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsDataSet As New clsDsMSAGrade
                    'Execute the statement and fill the data set
                    daAdapter.Fill(dsDataSet, "MSAGrade")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: " & _
                "Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the row with the given ID inside the caller's transaction. When no row matches, the
    ''' MSAGrade table is empty and no exception is raised. This overload and GetRecord(Int64) run
    ''' the same statement and differ only in the label of their error message.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldMSAGradeID As Int64) _
            As clsDsMSAGrade
        Try
            'Build the sql statement
            Dim strSql As String
            strSql = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]" _
                        & " WHERE [fldMSAGradeID] = @fldMSAGradeID"
            'Create sql command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.BigInt from the Int64 argument. The fixed name
                ' must match the @fldMSAGradeID placeholder in the statement text.
                cmdToExecute.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsDataSet As New clsDsMSAGrade
                    'Execute the statement and fill the data set
                    daAdapter.Fill(dsDataSet, "MSAGrade")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAGrade.GetDataSet: " & _
                "Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet(Int64). The result is a whole data set rather than a
    ''' single row, and its MSAGrade table is empty when the ID does not exist.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldMSAGradeID As Int64) _
            As clsDsMSAGrade
        Try
            'Build the sql statement
            Dim strSql As String
            strSql = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]" _
                        & " WHERE [fldMSAGradeID] = @fldMSAGradeID"
            'Create sql command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The parameter type follows lngfldMSAGradeID, so the comparison is done as bigint
                ' on the server.
                cmdToExecute.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsDataSet As New clsDsMSAGrade
                    'Execute the statement and fill the data set
                    daAdapter.Fill(dsDataSet, "MSAGrade")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAGrade.GetRecord: " & _
                "Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same equality filter as the ParamArray GetDataSet. Nothing limits the result to one
    ''' row, so all matching rows are returned.
    ''' </summary>
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAGrade
        Try
            'Build the sql statement
            Dim strSql As String
            strSql = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
            'Create the param/where clause list for the query
            Dim strParamWhereClauseList As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' With no parameters this loop adds nothing, and the method returns the entire
                ' table despite its name.
                strParamWhereClauseList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            'Add the param/where clause to the sql statement
            If strParamWhereClauseList.Count > 0 Then
                strSql &= " WHERE " & Join(strParamWhereClauseList.ToArray, " AND ")
            End If
            'Create sql command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsDataSet As New clsDsMSAGrade
                    'Execute the statement and fill the data set
                    daAdapter.Fill(dsDataSet, "MSAGrade")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAGrade.GetRecord: " & _
                "Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the LIKE-for-strings filter of GetDataSetLike and returns a data set that may hold
    ''' any number of rows.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAGrade
        Try
            'Build the sql statement
            Dim strSql As String
            strSql = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
            'Create the param/where clause list for the query
            Dim strParamWhereClauseList As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A parameter created with a string Value takes the LIKE branch even when it
                ' targets a numeric column. SQL Server then converts the values when it compares
                ' them.
                If TypeOf spParam.Value Is String Then
                    strParamWhereClauseList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParamWhereClauseList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add the param/where clause to the sql statement
            If strParamWhereClauseList.Count > 0 Then
                strSql &= " WHERE " & Join(strParamWhereClauseList.ToArray, " AND ")
            End If
            'Create sql command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsDataSet As New clsDsMSAGrade
                    'Execute the statement and fill the data set
                    daAdapter.Fill(dsDataSet, "MSAGrade")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAGrade.GetRecord: " & _
                "Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads every row into the caller's DataSet using a connection of its own, outside any
    ''' transaction. Rows go into the table named MSAGrade. If that table already holds rows, Fill
    ''' adds to them, or refreshes rows with matching keys when the table has a primary key.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            'Build the sql statement
            Dim strSql As String
            strSql = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
            'Create connection
            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened explicitly, so the adapter finds it open and leaves it
                ' open. The Close below and the end of the Using release it.
                cnConnection.Open()
                'Create sql command
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    'Create data adapter & data set
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        'Execute the statement and fill the data set
                        daAdapter.Fill(dsDataSet, "MSAGrade")
                    End Using
                End Using
                ' If Fill throws, this line is skipped. The end of the Using then disposes the
                ' connection, which also closes it.
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAGrade.Fill: " & _
                "Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Performs the same load as Fill(DataSet), with the rows sorted by the screened strOrderBy.
    ''' The sort affects only the order in which rows are added to the table.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            'Build the sql statement
            Dim strSql As String
            strSql = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]" _
                & " ORDER BY " & CheckMSAGradeOrderBy(strOrderBy)
            'Create connection
            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' The statement, including the checked ORDER BY, is complete before the connection
                ' opens, so a rejected clause never opens a connection.
                cnConnection.Open()
                'Create sql command
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    'Create data adapter & data set
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        'Execute the statement and fill the data set
                        daAdapter.Fill(dsDataSet, "MSAGrade")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAGrade.Fill: " & _
                "Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads into the caller's DataSet the rows whose columns equal every parameter value, using a
    ''' private connection and no transaction. The naming rules and the WHERE construction are the
    ''' same as in the ParamArray GetDataSet.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal ParamArray aspParams() As SqlParameter)
        Try
            'Build the sql statement
            Dim strSql As String
            strSql = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
            'Create the param/where clause list for the query
            Dim strParamWhereClauseList As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strParamWhereClauseList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            'Add the param/where clause to the sql statement
            If strParamWhereClauseList.Count > 0 Then
                strSql &= " WHERE " & Join(strParamWhereClauseList.ToArray, " AND ")
            End If
            'Create connection
            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                'Create sql command
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The parameters become owned by this command's collection, so the same
                    ' objects cannot be reused in another call.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    'Create data adapter & data set
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        'Execute the statement and fill the data set
                        daAdapter.Fill(dsDataSet, "MSAGrade")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAGrade.Fill: " & _
                "Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the equality filter of the ParamArray Fill with the screened ORDER BY of FillSort,
    ''' on its own connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter)
        Try
            'Build the sql statement
            Dim strSql As String
            strSql = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
            'Create the param/where clause list for the query
            Dim strParamWhereClauseList As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strParamWhereClauseList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            'Add the param/where clause to the sql statement
            If strParamWhereClauseList.Count > 0 Then
                strSql &= " WHERE " & Join(strParamWhereClauseList.ToArray, " AND ")
            End If
            ' The sort clause is appended after any WHERE clause. Without parameters it follows
            ' the FROM directly.
            strSql &= " ORDER BY " & CheckMSAGradeOrderBy(strOrderBy)
            'Create connection
            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                'Create sql command
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    'Create data adapter & data set
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        'Execute the statement and fill the data set
                        daAdapter.Fill(dsDataSet, "MSAGrade")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAGrade.Fill: " & _
                "Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads rows using LIKE for string-valued parameters and "=" for all others, on a private
    ''' connection. The caller supplies any wildcards inside the values.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
        ByVal ParamArray aspParams() As SqlParameter)
        Try
            'Build the sql statement
            Dim strSql As String
            strSql = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
            'Create the param/where clause list for the query
            Dim strParamWhereClauseList As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test is on the Value at call time, so a parameter whose Value is later
                ' changed to a string was still classified when this loop ran.
                If TypeOf spParam.Value Is String Then
                    strParamWhereClauseList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParamWhereClauseList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add the param/where clause to the sql statement
            If strParamWhereClauseList.Count > 0 Then
                strSql &= " WHERE " & Join(strParamWhereClauseList.ToArray, " AND ")
            End If
            'Create connection
            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                'Create sql command
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' Added after the WHERE text is built; the placeholder names in that text must
                    ' match these parameter names exactly.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    'Create data adapter & data set
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        'Execute the statement and fill the data set
                        daAdapter.Fill(dsDataSet, "MSAGrade")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAGrade.Fill: " & _
                "Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the LIKE filtering of FillLike plus the screened ORDER BY, on its own connection and
    ''' outside any transaction.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter)
        Try
            'Build the sql statement
            Dim strSql As String
            strSql = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]"
            'Create the param/where clause list for the query
            Dim strParamWhereClauseList As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strParamWhereClauseList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParamWhereClauseList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add the param/where clause to the sql statement
            If strParamWhereClauseList.Count > 0 Then
                strSql &= " WHERE " & Join(strParamWhereClauseList.ToArray, " AND ")
            End If
            ' CheckMSAGradeOrderBy runs before the connection is created, so an invalid clause
            ' costs no round trip to the server.
            strSql &= " ORDER BY " & CheckMSAGradeOrderBy(strOrderBy)
            'Create connection
            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                'Create sql command
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    'Create data adapter & data set
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        'Execute the statement and fill the data set
                        daAdapter.Fill(dsDataSet, "MSAGrade")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAGrade.Fill: " & _
                "Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row with the given ID into the caller's DataSet. A missing ID adds no rows and
    ''' raises no error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal lngfldMSAGradeID As Int64)
        Try
            'Build the sql statement
            Dim strSql As String
            strSql = "SELECT [fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive] FROM [MSAGrade]" _
                        & " WHERE [fldMSAGradeID] = @fldMSAGradeID"
            'Create connection
            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                'Create sql command
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The name must match the @fldMSAGradeID placeholder in the statement text,
                    ' and the Int64 value is sent as bigint.
                    cmdToExecute.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)
                    'Create data adapter & data set
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        'Execute the statement and fill the data set
                        daAdapter.Fill(dsDataSet, "MSAGrade")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAGrade.Fill: " & _
                "Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " Private Methods "

    'Allow only column names, brackets, dots, commas and spaces in an order by clause
    Private Shared Function CheckMSAGradeOrderBy(ByVal strOrderBy As String) As String
        ' The pattern allows only column names, each with an optional ASC or DESC. So
        ' "[fldMSAGradeDescription] DESC, fldMSAGradeID" passes, while any text with a
        ' semicolon, quote, dash or parenthesis is rejected before it is put into the statement.
        ' Null or empty input is not checked and leaves the rows unsorted.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Raised inside each caller's Try block. It therefore reaches callers as the inner
            ' exception of that caller's ApplicationException, and this text is also appended to
            ' the outer message.
            Throw New System.ApplicationException("Invalid order by clause: " & strOrderBy)
        End If
        ' Every caller appends this result directly after " ORDER BY ", so it must be text that
        ' SQL Server accepts as a sort list.
        Return OrderByTerm(strOrderBy)
    End Function

#End Region

End Class
