Option Strict On

Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbNLISExceptions

#Region "Public Methods"


    ''' <summary>
    ''' Retrieves records from the table and populates the specified DataSet with the retrieved data. Will not retrieve "select all" records.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to populate with the retrieved data</param>
    ''' <param name="aspParams">SqlParameter array containing WHERE conditions</param>
    ''' <remarks>Retrieved data is placed in a table called "NLISExceptions"</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Rows are added to the "NLISExceptions" table of the caller's DataSet, which is created
        ' on first use. Unless that table has a primary key, each call appends another copy of the
        ' matching rows.
        Try
            'Create strSQL with WHERE conditions
            Dim aWhereConditions As New List(Of String)
            Dim strSQL As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"
            For Each objParam In aspParams
                ' The column name is the parameter name with every leading and trailing '@'
                ' trimmed, so "@fldNLISExceptionRFID" filters on [fldNLISExceptionRFID]. The name
                ' must match a column in the SELECT list. A name without '@' is rejected here, but
                ' because this check sits inside the Try, the caller receives it wrapped by the
                ' catch below.
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' String values are compared with LIKE, so '%' and '_' in the value act as
                ' wildcards. For example, "982%" matches every value starting with 982. Every
                ' other value uses '=', including Nothing and DBNull.Value. With ANSI_NULLS on, '=
                ' NULL' matches no rows, so a null filter returns nothing.
                If TypeOf objParam.Value Is System.String Then
                    'Not classes.clsDBNullNLISExceptions.IsDBNull doesn't apply for string types, doesn't distinguish between SQL Null and VB null.
                    aWhereConditions.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & objParam.ParameterName)
                Else : aWhereConditions.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & objParam.ParameterName)
                End If
            Next
            ' With no parameters no WHERE clause is added, and every row in the table is returned.
            If aWhereConditions.Count > 0 Then
                ' Every condition must hold. Two parameters give "... WHERE [fldNLISExceptionType]
                ' LIKE @fldNLISExceptionType AND [fldNLISExceptionStatusCode] =
                ' @fldNLISExceptionStatusCode".
                strSQL &= " WHERE " & Join(aWhereConditions.ToArray(), " AND ")
            End If

            'Create and open connection
            Using cnSCM As New SqlConnection(Connection.PcsConnectionString)
                ' This overload owns its connection. The Using block closes it even when Fill
                ' throws, so no connection is left open.
                cnSCM.Open()

                'Create command object
                Using cmdToExecute As New SqlCommand(strSQL, cnSCM)
                    ' Thirty seconds, the same as the SqlCommand default. A query running longer
                    ' raises a SqlException, which reaches the caller wrapped by the catch below.
                    cmdToExecute.CommandTimeout = 30

                    ' The caller's SqlParameter instances are attached to this command as they
                    ' are. An instance already held by another command's parameter collection
                    ' cannot be added again, and the call fails.
                    With cmdToExecute.Parameters
                        'Add parameters
                        .AddRange(aspParams)
                    End With

                    'Create data adpater
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        'Populate dataset
                        daAdapter.Fill(dsDataSet, "NLISExceptions")
                    End Using
                End Using

                cnSCM.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not reported as a data error.
            Throw
        Catch ex As Exception
            ' Every other failure becomes an ApplicationException with the original as
            ' InnerException, including the missing '@' check above. The message says Fill for
            ' every overload, so it does not identify which method failed.
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves records from the table and populates the specified DataSet with the retrieved data. Will not retrieve "select all" records.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to populate with the retrieved data</param>
    ''' <param name="strOrderBy">SQL order by clause</param>
    ''' <param name="aspParams">SqlParameter array containing WHERE conditions</param>
    ''' <remarks>Retrieved data is placed in a table called "NLISExceptions"</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' This overload behaves like FillLike, with strOrderBy appended after the WHERE clause.
        ' With no parameters it sorts the whole table.
        Try
            'Create strSQL with WHERE conditions
            Dim aWhereConditions As New List(Of String)
            Dim strSQL As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"
            For Each objParam In aspParams
                ' Parameter names map to columns by trimming '@' from both ends, so each name must
                ' equal a selected column plus a leading '@'.
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' Strings match by LIKE pattern, and all other values by '='. A DBNull.Value or
                ' Nothing value matches no rows.
                If TypeOf objParam.Value Is System.String Then
                    'Not classes.clsDBNullNLISExceptions.IsDBNull doesn't apply for string types, doesn't distinguish between SQL Null and VB null.
                    aWhereConditions.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & objParam.ParameterName)
                Else : aWhereConditions.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & objParam.ParameterName)
                End If
            Next
            ' With no parameters every row is returned, sorted by strOrderBy.
            If aWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhereConditions.ToArray(), " AND ")
            End If
            ' strOrderBy is appended verbatim, so it must be a complete ORDER BY list such as
            ' "[fldNLISExceptionDate] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create and open connection
            Using cnSCM As New SqlConnection(Connection.PcsConnectionString)
                cnSCM.Open()

                'Create command object
                Using cmdToExecute As New SqlCommand(strSQL, cnSCM)
                    cmdToExecute.CommandTimeout = 30

                    ' The caller's parameter instances are attached directly and cannot already
                    ' belong to another command.
                    With cmdToExecute.Parameters
                        'Add parameters
                        .AddRange(aspParams)
                    End With

                    'Create data adpater
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        'Populate dataset
                        daAdapter.Fill(dsDataSet, "NLISExceptions")
                    End Using
                End Using

                cnSCM.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves one record and populates the specified DataSet with the retrieved data
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to populate with the retrieved data</param>
    ''' <param name="lngfldNLISExceptionID">Value for the field to use in where condition</param>
    ''' <remarks>Retrieved data is placed in a table called "NLISExceptions"</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldNLISExceptionID As Long)
        ' Returns only rows whose ID equals the value, sent as bigint because the argument is
        ' Long. An unknown ID is not an error: no rows are added.
        Try
            'Create strSQL
            Dim strSQL As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions] WHERE [fldNLISExceptionID] = @fldNLISExceptionID"

            'Create and open connection
            Using cnSCM As New SqlConnection(Connection.PcsConnectionString)
                cnSCM.Open()

                'Create command object
                Using cmdToExecute As New SqlCommand(strSQL, cnSCM)
                    cmdToExecute.CommandTimeout = 30

                    'Parameter for NLISExceptionID
                    cmdToExecute.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)

                    'Create data adpater
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        'Populate dataset
                        daAdapter.Fill(dsDataSet, "NLISExceptions")
                    End Using
                End Using

                cnSCM.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves one record and populates the specified DataSet with the retrieved data
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to populate with the retrieved data</param>
    ''' <param name="strOrderBy">SQL order by clause</param>
    ''' <param name="lngfldNLISExceptionID">Value for the field to use in where condition</param>
    ''' <remarks>Retrieved data is placed in a table called "NLISExceptions"</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldNLISExceptionID As Long)
        ' The ID filter is applied first and strOrderBy follows it verbatim.
        Try
            'Create strSQL
            Dim strSQL As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions] WHERE [fldNLISExceptionID] = @fldNLISExceptionID ORDER BY " & OrderByTerm(strOrderBy)

            'Create and open connection
            Using cnSCM As New SqlConnection(Connection.PcsConnectionString)
                cnSCM.Open()

                'Create command object
                Using cmdToExecute As New SqlCommand(strSQL, cnSCM)
                    cmdToExecute.CommandTimeout = 30

                    'Parameter for NLISExceptionID
                    cmdToExecute.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)

                    'Create data adpater
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        'Populate dataset
                        daAdapter.Fill(dsDataSet, "NLISExceptions")
                    End Using
                End Using

                cnSCM.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

    'with overloaded connection
    ''' <summary>
    ''' Retrieves records from the table and populates the specified DataSet with the retrieved data. Will retrieve "select all" records.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to populate with the retrieved data</param>
    ''' <param name="scConnection">SqlConnection object to use for retrieval of data</param>
    ''' <remarks>Retrieved data is placed in a table called "NLISExceptions"</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' This overload neither opens nor closes scConnection. SqlDataAdapter.Fill opens a closed
        ' connection for the call and closes it again, and leaves an already open connection open.
        ' If that connection has an active transaction, use the overload taking stTransaction,
        ' because a command without it throws InvalidOperationException.
        Try
            'Create strSQL
            Dim strSQL As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"

            'Create command object
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                ' Thirty seconds per query, and the timeout surfaces as the wrapped exception
                ' below.
                cmdToExecute.CommandTimeout = 30

                'Create data adpater
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Populate dataset
                    daAdapter.Fill(dsDataSet, "NLISExceptions")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Retrieves records from the table and populates the specified DataSet with the retrieved data. Will retrieve "select all" records.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to populate with the retrieved data</param>
    ''' <param name="strOrderBy">SQL order by clause</param>
    ''' <param name="scConnection">SqlConnection object to use for retrieval of data</param>
    ''' <remarks>Retrieved data is placed in a table called "NLISExceptions"</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        ' Returns every row with no filter, sorted by strOrderBy. The connection is used as given
        ' and its open state after the call matches its state before.
        Try
            'Create strSQL
            Dim strSQL As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions] ORDER BY " & OrderByTerm(strOrderBy)

            'Create command object
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                'Create data adpater
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Populate dataset
                    daAdapter.Fill(dsDataSet, "NLISExceptions")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

    'with overloaded connection
    ''' <summary>
    ''' Retrieves records from the table and populates the specified DataSet with the retrieved data. Will retrieve "select all" records.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to populate with the retrieved data</param>
    ''' <param name="scConnection">SqlConnection object to use for retrieval of data</param>
    ''' <param name="aspParams">SqlParameter array containing WHERE conditions</param>
    ''' <remarks>Retrieved data is placed in a table called "NLISExceptions"</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Unlike FillLike, this overload compares every parameter with '=', strings included. A
        ' '%' in a value is therefore matched literally, not as a wildcard.
        Try
            'Create strSQL with WHERE conditions
            Dim aWhereConditions As New List(Of String)
            Dim strSQL As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"
            For Each objParam In aspParams
                ' Column names are the parameter names with '@' trimmed from both ends, and a
                ' missing '@' surfaces wrapped in the catch below.
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' '=' for every value, so a DBNull.Value filter matches no rows instead of
                ' selecting null columns.
                aWhereConditions.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & objParam.ParameterName)
            Next
            ' With no parameters this returns every row in the table.
            If aWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhereConditions.ToArray(), " AND ")
            End If

            'Create command object
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                With cmdToExecute.Parameters
                    'Add parameters
                    .AddRange(aspParams)
                End With

                'Create data adpater
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Populate dataset
                    daAdapter.Fill(dsDataSet, "NLISExceptions")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Retrieves records from the table and populates the specified DataSet with the retrieved data. Will retrieve "select all" records.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to populate with the retrieved data</param>
    ''' <param name="strOrderBy">SQL order by clause</param>
    ''' <param name="scConnection">SqlConnection object to use for retrieval of data</param>
    ''' <param name="aspParams">SqlParameter array containing WHERE conditions</param>
    ''' <remarks>Retrieved data is placed in a table called "NLISExceptions"</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            'Create strSQL with WHERE conditions
            Dim aWhereConditions As New List(Of String)
            Dim strSQL As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"
            For Each objParam In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' Exact match for every type, strings included.
                aWhereConditions.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & objParam.ParameterName)
            Next
            If aWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhereConditions.ToArray(), " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create command object
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                With cmdToExecute.Parameters
                    'Add parameters
                    .AddRange(aspParams)
                End With

                'Create data adpater
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Populate dataset
                    daAdapter.Fill(dsDataSet, "NLISExceptions")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

    'with overloaded connection
    ''' <summary>
    ''' Retrieves records from the table and populates the specified DataSet with the retrieved data. Will not retrieve "select all" records.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to populate with the retrieved data</param>
    ''' <param name="scConnection">SqlConnection object to use for retrieval of data</param>
    ''' <param name="aspParams">SqlParameter array containing WHERE conditions</param>
    ''' <remarks>Retrieved data is placed in a table called "NLISExceptions"</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' This overload is FillLike on a caller-supplied connection. The connection is not opened
        ' or closed here beyond what SqlDataAdapter.Fill does for a closed one.
        Try
            'Create strSQL with WHERE conditions
            Dim aWhereConditions As New List(Of String)
            Dim strSQL As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"
            For Each objParam In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' String values use LIKE with '%' and '_' as wildcards. All other values,
                ' including DBNull.Value and Nothing, use '=' and never match a null column.
                If TypeOf objParam.Value Is System.String Then
                    'Not classes.clsDBNullNLISExceptions.IsDBNull doesn't apply for string types, doesn't distinguish between SQL Null and VB null.
                    aWhereConditions.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & objParam.ParameterName)
                Else : aWhereConditions.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & objParam.ParameterName)
                End If
            Next
            ' With no parameters the WHERE clause is skipped and the whole table is returned.
            If aWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhereConditions.ToArray(), " AND ")
            End If

            'Create command object
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                ' The parameter instances are attached to this command and cannot already belong
                ' to another command's collection.
                With cmdToExecute.Parameters
                    'Add parameters
                    .AddRange(aspParams)
                End With

                'Create data adpater
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Populate dataset
                    daAdapter.Fill(dsDataSet, "NLISExceptions")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Retrieves records from the table and populates the specified DataSet with the retrieved data. Will not retrieve "select all" records.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to populate with the retrieved data</param>
    ''' <param name="strOrderBy">SQL order by clause</param>
    ''' <param name="scConnection">SqlConnection object to use for retrieval of data</param>
    ''' <param name="aspParams">SqlParameter array containing WHERE conditions</param>
    ''' <remarks>Retrieved data is placed in a table called "NLISExceptions"</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' This overload is FillLike on a caller-supplied connection, followed by strOrderBy
        ' appended verbatim.
        Try
            'Create strSQL with WHERE conditions
            Dim aWhereConditions As New List(Of String)
            Dim strSQL As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"
            For Each objParam In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' LIKE for strings and '=' for everything else, as in FillLike.
                If TypeOf objParam.Value Is System.String Then
                    'Not classes.clsDBNullNLISExceptions.IsDBNull doesn't apply for string types, doesn't distinguish between SQL Null and VB null.
                    aWhereConditions.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & objParam.ParameterName)
                Else : aWhereConditions.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & objParam.ParameterName)
                End If
            Next
            ' With no parameters every row is returned in strOrderBy order.
            If aWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhereConditions.ToArray(), " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create command object
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                With cmdToExecute.Parameters
                    'Add parameters
                    .AddRange(aspParams)
                End With

                'Create data adpater
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Populate dataset
                    daAdapter.Fill(dsDataSet, "NLISExceptions")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

    'with overloaded connection
    ''' <summary>
    ''' Retrieves one record and populates the specified DataSet with the retrieved data
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to populate with the retrieved data</param>
    ''' <param name="scConnection">SqlConnection object to use for retrieval of data</param>
    ''' <param name="lngfldNLISExceptionID">Value for the field to use in where condition</param>
    ''' <remarks>Retrieved data is placed in a table called "NLISExceptions"</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldNLISExceptionID As Long)
        ' The caller's connection is used as is, and the ID is sent as bigint. An unknown ID adds
        ' no rows and raises no error.
        Try
            'Create strSQL
            Dim strSQL As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions] WHERE [fldNLISExceptionID] = @fldNLISExceptionID"

            'Create command object
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                'Parameter for NLISExceptionID
                cmdToExecute.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)

                'Create data adpater
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Populate dataset
                    daAdapter.Fill(dsDataSet, "NLISExceptions")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Retrieves one record and populates the specified DataSet with the retrieved data
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to populate with the retrieved data</param>
    ''' <param name="strOrderBy">SQL order by clause</param>
    ''' <param name="scConnection">SqlConnection object to use for retrieval of data</param>
    ''' <param name="lngfldNLISExceptionID">Value for the field to use in where condition</param>
    ''' <remarks>Retrieved data is placed in a table called "NLISExceptions"</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldNLISExceptionID As Long)
        ' The ID filter is applied before strOrderBy. The connection's open state is left as the
        ' caller had it.
        Try
            'Create strSQL
            Dim strSQL As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions] WHERE [fldNLISExceptionID] = @fldNLISExceptionID ORDER BY " & OrderByTerm(strOrderBy)

            'Create command object
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                'Parameter for NLISExceptionID
                cmdToExecute.Parameters.AddWithValue("@fldNLISExceptionID", lngfldNLISExceptionID)

                'Create data adpater
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Populate dataset
                    daAdapter.Fill(dsDataSet, "NLISExceptions")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

    'with overloaded transaction
    ''' <summary>
    ''' Retrieves records from the table and populates the specified DataSet with the retrieved data. Will retrieve "select all" records.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to populate with the retrieved data</param>
    ''' <param name="scConnection">SqlConnection object to use for retrieval of data</param>
    ''' <param name="stTransaction">SqlTransaction object to use for retrieval of data</param>
    ''' <remarks>Retrieved data is placed in a table called "NLISExceptions"</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' The command carries stTransaction, which SQL Server requires when scConnection has an
        ' open transaction. The read also sees rows written earlier in that same transaction.
        Try
            'Create strSQL
            Dim strSQL As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"

            'Create command object
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                'Create data adpater
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Populate dataset
                    daAdapter.Fill(dsDataSet, "NLISExceptions")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Retrieves records from the table and populates the specified DataSet with the retrieved data. Will retrieve "select all" records.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to populate with the retrieved data</param>
    ''' <param name="strOrderBy">SQL order by clause</param>
    ''' <param name="scConnection">SqlConnection object to use for retrieval of data</param>
    ''' <param name="stTransaction">SqlTransaction object to use for retrieval of data</param>
    ''' <remarks>Retrieved data is placed in a table called "NLISExceptions"</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' Returns every row within stTransaction, sorted by strOrderBy. An empty strOrderBy leaves
        ' the rows unsorted.
        Try
            'Create strSQL
            Dim strSQL As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions] ORDER BY " & OrderByTerm(strOrderBy)

            'Create command object
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                'Create data adpater
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Populate dataset
                    daAdapter.Fill(dsDataSet, "NLISExceptions")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

    'with overloaded transaction
    ''' <summary>
    ''' Retrieves records from the table and populates the specified DataSet with the retrieved data. Will retrieve "select all" records.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to populate with the retrieved data</param>
    ''' <param name="scConnection">SqlConnection object to use for retrieval of data</param>
    ''' <param name="stTransaction">SqlTransaction object to use for retrieval of data</param>
    ''' <param name="aspParams">SqlParameter array containing WHERE conditions</param>
    ''' <remarks>Retrieved data is placed in a table called "NLISExceptions"</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' This overload filters by equality inside the caller's transaction. The transaction is
        ' not committed or rolled back here, even when Fill fails.
        Try
            'Create strSQL with WHERE conditions
            Dim aWhereConditions As New List(Of String)
            Dim strSQL As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"
            For Each objParam In aspParams
                ' A missing '@' is rejected. The error is wrapped by the catch below, and the
                ' transaction is left untouched.
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' '=' for every value, strings included, so no pattern matching and no match on
                ' null columns.
                aWhereConditions.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & objParam.ParameterName)
            Next
            ' With no parameters the whole table is read within the transaction.
            If aWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhereConditions.ToArray(), " AND ")
            End If

            'Create command object
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                With cmdToExecute.Parameters
                    'Add parameters
                    .AddRange(aspParams)
                End With

                'Create data adpater
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Populate dataset
                    daAdapter.Fill(dsDataSet, "NLISExceptions")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Retrieves records from the table and populates the specified DataSet with the retrieved data. Will retrieve "select all" records.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to populate with the retrieved data</param>
    ''' <param name="strOrderBy">SQL order by clause</param>
    ''' <param name="scConnection">SqlConnection object to use for retrieval of data</param>
    ''' <param name="stTransaction">SqlTransaction object to use for retrieval of data</param>
    ''' <param name="aspParams">SqlParameter array containing WHERE conditions</param>
    ''' <remarks>Retrieved data is placed in a table called "NLISExceptions"</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' This overload uses equality filters and strOrderBy inside the caller's transaction, and
        ' leaves commit or rollback to the caller.
        Try
            'Create strSQL with WHERE conditions
            Dim aWhereConditions As New List(Of String)
            Dim strSQL As String = "SELECT [fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate] FROM [NLISExceptions]"
            For Each objParam In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' Each parameter name minus its '@' must be a selected column, compared with '='.
                aWhereConditions.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & objParam.ParameterName)
            Next
            ' With no parameters every row is returned, sorted by strOrderBy.
            If aWhereConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhereConditions.ToArray(), " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create command object
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                ' A timeout here raises an exception but does not end stTransaction. The caller
                ' decides whether to roll back.
                cmdToExecute.CommandTimeout = 30

                With cmdToExecute.Parameters
                    'Add parameters
                    .AddRange(aspParams)
                End With

                'Create data adpater
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Populate dataset
                    daAdapter.Fill(dsDataSet, "NLISExceptions")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Fill: Error retrieving data from table ""NLISExceptions"": " & ex.Message, ex)
        End Try
    End Sub

#End Region 'Public Methods

End Class
