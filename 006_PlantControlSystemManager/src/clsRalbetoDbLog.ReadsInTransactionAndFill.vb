' Reads rows from the Log table into typed or caller-supplied containers, either on a connection
' and transaction the caller passes in or on a private connection opened for each call. Every
' method builds a SELECT of the same five columns. Some add a WHERE clause derived from
' SqlParameter names, and some add an ORDER BY text that CheckLogOrderBy must approve first. A
' SqlDataAdapter then fills a new clsRalbetoDtLog, a new clsRalbetoDsLog or the caller's DataSet
' under the table name Log. The Friend methods rethrow failures other than thread aborts as
' ApplicationException, keeping the original as the inner exception.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbLog

#Region "Fill DataTable"

    ''' <summary>
    ''' Returns the rows whose fldLogID equals the given value in a new clsRalbetoDtLog; with no
    ''' match the table comes back empty, not Nothing. The command is bound to stTransaction, which
    ''' must be the transaction currently open on scConnection, because SqlClient refuses to run a
    ''' command without it while that connection has a pending local transaction.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLogID As Long) As clsRalbetoDtLog
        Try
            ' The ID goes in through the @fldLogID placeholder rather than being concatenated, so
            ' the SQL text stays fixed and the Long is sent typed, AddWithValue inferring bigint
            ' from it.
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] " & _
                   "FROM [Log] " & _
                   "WHERE [fldLogID] = @fldLogID"
            ' The caller owns scConnection and stTransaction; only the command and adapter are
            ' created and disposed here.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Set the timeout to 15 seconds
                cmdCommand.CommandTimeout = 15
                ' Add Parameters to Command
                cmdCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                ' Fill opens scConnection itself if it is closed and closes it again afterwards,
                ' while an already open connection, as any connection carrying a transaction is,
                ' stays open for the caller.
                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    Dim dtDataTable As New clsRalbetoDtLog()
                    adpAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged so it is not buried inside an
            ' ApplicationException; the runtime would re-raise it at the end of the Catch in any
            ' case.
            Throw
        Catch ex As Exception
            ' Any other failure, such as a command running past the 15 second timeout or a lost
            ' connection, is wrapped with the method name and the original message, with the
            ' source exception kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Same single-ID query as GetDataTable, with a caller-chosen ORDER BY appended. An invalid or
    ''' Nothing sort text makes CheckLogOrderBy throw before any command exists, and the outer Catch
    ''' turns that into an ApplicationException.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLogID As Long) As clsRalbetoDtLog
        Try
            ' ORDER BY takes identifiers, which cannot be passed as SQL parameters, so the sort
            ' text is spliced into the statement. CheckLogOrderBy is what limits it to a plain
            ' column list.
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] " & _
                   "FROM [Log] " & _
                   "WHERE [fldLogID] = @fldLogID " & _
                   "ORDER BY " + CheckLogOrderBy(strOrderBy)
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Set the timeout to 15 seconds
                cmdCommand.CommandTimeout = 15
                ' Add Parameters to Command
                cmdCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    Dim dtDataTable As New clsRalbetoDtLog()
                    adpAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Fill DataSet"

    ''' <summary>
    ''' Loads every row of Log, unfiltered and in whatever order the server returns them, into a new
    ''' clsRalbetoDsLog.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsLog
        Try
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] " & _
                   "FROM [Log]"
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Set the timeout to 15 seconds
                cmdCommand.CommandTimeout = 15
                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    Dim dsDataSet As New clsRalbetoDsLog()
                    ' Rows land in the data set's table named Log, which the adapter creates if
                    ' the set has no table by that name.
                    adpAdapter.Fill(dsDataSet, "Log")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' All rows of Log, ordered by the vetted sort text, in a new clsRalbetoDsLog.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsLog
        Try
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] " & _
                   "FROM [Log] " & _
                   "ORDER BY " + CheckLogOrderBy(strOrderBy)
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Set the timeout to 15 seconds
                cmdCommand.CommandTimeout = 15
                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    Dim dsDataSet As New clsRalbetoDsLog()
                    adpAdapter.Fill(dsDataSet, "Log")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLog
        Try
            Dim sp As SqlParameter
            Dim colQueries As New System.Collections.Generic.List(Of String)
            ' Create SQL Statement
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] " & _
                   "FROM [Log]"
            For Each sp In aspParams
                ' Names without a leading @ are rejected before any SQL runs, because the same
                ' name serves both as the placeholder and, once stripped, as the column name.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Trim removes @ from both ends, so @fldLogTypeID yields the bracketed column
                ' [fldLogTypeID], which is compared with the placeholder @fldLogTypeID that
                ' carries the value.
                colQueries.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
            Next
            ' Every condition must hold because the joiner is AND; no parameter combination
            ' produces an OR.
            If colQueries.Count > 0 Then strSQL += " WHERE " & Join(colQueries.ToArray(), " AND ")
            ' The caller's SqlParameter objects are added to this command's collection. ADO.NET
            ' lets a parameter belong to only one collection at a time, so callers should pass new
            ' parameter objects on each call rather than reuse them.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Set the Command timeout as 15 seconds
                cmdCommand.CommandTimeout = 15
                ' Add Parameters to Command
                cmdCommand.Parameters.AddRange(aspParams)
                ' Create DataAdapter
                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    ' Return filled DataSet
                    Dim dsDataSet As New clsRalbetoDsLog()
                    adpAdapter.Fill(dsDataSet, "Log")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Same parameter-name filter as the parameter form of GetDataSet, followed by the vetted ORDER
    ''' BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLog
        Try
            Dim sp As SqlParameter
            Dim colQueries As New System.Collections.Generic.List(Of String)
            ' Create SQL Statement
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] " & _
                   "FROM [Log]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                colQueries.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
            Next
            ' The WHERE clause has to be in place before the sort is appended, because SQL
            ' requires ORDER BY to come after WHERE.
            If colQueries.Count > 0 Then strSQL += " WHERE " & Join(colQueries.ToArray(), " AND ")
            strSQL += " ORDER BY " + CheckLogOrderBy(strOrderBy)
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Set the Command timeout as 15 seconds
                cmdCommand.CommandTimeout = 15
                ' Add Parameters to Command
                cmdCommand.Parameters.AddRange(aspParams)
                ' Create DataAdapter
                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    ' Return filled DataSet
                    Dim dsDataSet As New clsRalbetoDsLog()
                    adpAdapter.Fill(dsDataSet, "Log")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLog
        Try
            Dim sp As SqlParameter
            Dim colQueries As New System.Collections.Generic.List(Of String)
            ' Create SQL Statement
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] " & _
                   "FROM [Log]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the declared SqlDbType.
                ' A Value of Nothing or DBNull.Value therefore gets =, and under the default
                ' ANSI_NULLS setting an equality with NULL is never true, so such a condition
                ' matches no rows.
                If TypeOf (sp.Value) Is String Then
                    colQueries.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
                Else
                    colQueries.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
                End If
            Next
            If colQueries.Count > 0 Then strSQL += " WHERE " & Join(colQueries.ToArray(), " AND ")
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Set the Command timeout as 15 seconds
                cmdCommand.CommandTimeout = 15
                ' Add Parameters to Command
                cmdCommand.Parameters.AddRange(aspParams)
                ' Create DataAdapter
                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    ' Return filled DataSet
                    Dim dsDataSet As New clsRalbetoDsLog()
                    adpAdapter.Fill(dsDataSet, "Log")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' LIKE filtering as in GetDataSetLike, with the vetted sort text appended after the WHERE
    ''' clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLog
        Try
            Dim sp As SqlParameter
            Dim colQueries As New System.Collections.Generic.List(Of String)
            ' Create SQL Statement
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] " & _
                   "FROM [Log]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf (sp.Value) Is String Then
                    colQueries.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
                Else
                    colQueries.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
                End If
            Next
            If colQueries.Count > 0 Then strSQL += " WHERE " & Join(colQueries.ToArray(), " AND ")
            ' When no parameters are passed, this yields all rows of Log in the requested order.
            strSQL += " ORDER BY " + CheckLogOrderBy(strOrderBy)
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Set the Command timeout as 15 seconds
                cmdCommand.CommandTimeout = 15
                ' Add Parameters to Command
                cmdCommand.Parameters.AddRange(aspParams)
                ' Create DataAdapter
                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    ' Return filled DataSet
                    Dim dsDataSet As New clsRalbetoDsLog()
                    adpAdapter.Fill(dsDataSet, "Log")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Single-ID lookup as in GetDataTable, but the rows are returned inside a clsRalbetoDsLog
    ''' under its Log table for callers that work with the data set.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLogID As Long) As clsRalbetoDsLog
        Try
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] " & _
                   "FROM [Log] " & _
                   "WHERE [fldLogID] = @fldLogID"
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Set the timeout to 15 seconds
                cmdCommand.CommandTimeout = 15
                ' Add Parameters to Command
                cmdCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    Dim dsDataSet As New clsRalbetoDsLog()
                    adpAdapter.Fill(dsDataSet, "Log")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Fill Record DataSet"

    ''' <summary>
    ''' Same query and result as the ID overload of GetDataSet. The returned set holds the matching
    ''' rows under Log, or an empty Log table when the ID is not present.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLogID As Long) As clsRalbetoDsLog
        Try
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] " & _
                   "FROM [Log] " & _
                   "WHERE [fldLogID] = @fldLogID"
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Set the timeout to 15 seconds
                cmdCommand.CommandTimeout = 15
                ' Add Parameters to Command
                cmdCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    Dim dsRecord As New clsRalbetoDsLog()
                    adpAdapter.Fill(dsRecord, "Log")
                    Return dsRecord
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetRecord: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Builds its equality filter from parameter names exactly as the parameter form of GetDataSet
    ''' does. Nothing limits the result to one row, so a filter on a non-unique column returns every
    ''' match.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLog
        Try
            Dim sp As SqlParameter
            Dim colQueries As New System.Collections.Generic.List(Of String)
            ' Create SQL Statement
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] " & _
                   "FROM [Log]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                colQueries.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
            Next
            If colQueries.Count > 0 Then strSQL += " WHERE " & Join(colQueries.ToArray(), " AND ")
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Set the Command timeout as 15 seconds
                cmdCommand.CommandTimeout = 15
                ' Add Parameters to Command
                cmdCommand.Parameters.AddRange(aspParams)
                ' Create DataAdapter
                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    ' Return filled Record
                    Dim dsRecord As New clsRalbetoDsLog()
                    adpAdapter.Fill(dsRecord, "Log")
                    Return dsRecord
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetRecord: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' LIKE for String values and = for everything else, as in GetDataSetLike, returned in a new
    ''' clsRalbetoDsLog.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLog
        Try
            Dim sp As SqlParameter
            Dim colQueries As New System.Collections.Generic.List(Of String)
            ' Create SQL Statement
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] " & _
                   "FROM [Log]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf (sp.Value) Is String Then
                    colQueries.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
                Else
                    colQueries.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
                End If
            Next
            If colQueries.Count > 0 Then strSQL += " WHERE " & Join(colQueries.ToArray(), " AND ")
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Set the Command timeout as 15 seconds
                cmdCommand.CommandTimeout = 15
                ' Add Parameters to Command
                cmdCommand.Parameters.AddRange(aspParams)
                ' Create DataAdapter
                Using adpAdapter As New SqlDataAdapter(cmdCommand)
                    ' Return filled Record
                    Dim dsRecord As New clsRalbetoDsLog()
                    adpAdapter.Fill(dsRecord, "Log")
                    Return dsRecord
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetRecord: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Fill by Passed Parameters Methods"

    ''' <summary>
    ''' Uses its own connection built from Connection.RalbetoConnectionString, with no transaction. It
    ''' cannot take part in a caller's transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Rows are added to whatever the caller's DataSet already holds. Repeated calls append to
        ' the existing Log table, or merge into it by key if that table has a primary key, instead
        ' of replacing its contents.
        Try
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] " & _
                   "FROM [Log]"
            ' If Open or Fill throws, End Using still disposes the connection even though the
            ' Close call below is skipped.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    ' Set the Command timeout as 15 seconds
                    cmdCommand.CommandTimeout = 15
                    Using adpAdapter As New SqlDataAdapter(cmdCommand)
                        ' A Log table is created in dsDataSet if it has none, so any DataSet can
                        ' be passed, typed or not.
                        adpAdapter.Fill(dsDataSet, "Log")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' All rows of Log in the vetted sort order, added to the caller's DataSet over a private
    ''' connection with no transaction. The sort text is checked before the connection is opened, so
    ''' a bad expression costs no round trip.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] " & _
                   "FROM [Log]" & _
                   " ORDER BY " + CheckLogOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    ' Set the Command timeout as 15 seconds
                    cmdCommand.CommandTimeout = 15
                    Using adpAdapter As New SqlDataAdapter(cmdCommand)
                        adpAdapter.Fill(dsDataSet, "Log")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Equality filter from parameter names, as in the transactional GetDataSet overload, but the
    ''' rows go into the caller's DataSet over a connection opened only for this call.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim sp As SqlParameter
            Dim colQueries As New System.Collections.Generic.List(Of String)
            ' Create SQL Statement
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] " & _
                   "FROM [Log]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                colQueries.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
            Next
            If colQueries.Count > 0 Then strSQL += " WHERE " & Join(colQueries.ToArray(), " AND ")
            ' The @ check and the WHERE text are completed before the connection is opened, so a
            ' badly named parameter fails without contacting the server.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                ' Create Command
                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    ' Set the Command timeout as 15 seconds
                    cmdCommand.CommandTimeout = 15
                    ' Add parameters to Command
                    cmdCommand.Parameters.AddRange(aspParams)
                    ' Create DataAdapter
                    Using adpAdapter As New SqlDataAdapter(cmdCommand)
                        ' Fill DataSet
                        adpAdapter.Fill(dsDataSet, "Log")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Equality filter plus vetted ORDER BY, filling the caller's DataSet on a private connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim sp As SqlParameter
            Dim colQueries As New System.Collections.Generic.List(Of String)
            ' Create SQL Statement
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] " & _
                   "FROM [Log]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                colQueries.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
            Next
            If colQueries.Count > 0 Then strSQL += " WHERE " & Join(colQueries.ToArray(), " AND ")
            ' An invalid sort text throws here, before the connection below is created.
            strSQL += " ORDER BY " + CheckLogOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                ' Create Command
                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    ' Set the Command timeout as 15 seconds
                    cmdCommand.CommandTimeout = 15
                    ' Add parameters to Command
                    cmdCommand.Parameters.AddRange(aspParams)
                    ' Create DataAdapter
                    Using adpAdapter As New SqlDataAdapter(cmdCommand)
                        ' Fill DataSet
                        adpAdapter.Fill(dsDataSet, "Log")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' String values get LIKE and all other values get =, as in GetDataSetLike, and the matches are
    ''' added to the caller's DataSet on a private connection.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim sp As SqlParameter
            Dim colQueries As New System.Collections.Generic.List(Of String)
            ' Create SQL Statement
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], [fldLogDescription], [EmployeeID] " & _
                   "FROM [Log]"
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf (sp.Value) Is String Then
                    colQueries.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & sp.ParameterName)
                Else
                    colQueries.Add("[" & sp.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & sp.ParameterName)
                End If
            Next
            If colQueries.Count > 0 Then strSQL += " WHERE " & Join(colQueries.ToArray(), " AND ")
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                ' Create Command
                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    ' Set the Command timeout as 15 seconds
                    cmdCommand.CommandTimeout = 15
                    ' Add parameters to Command
                    cmdCommand.Parameters.AddRange(aspParams)
                    ' Create DataAdapter
                    Using adpAdapter As New SqlDataAdapter(cmdCommand)
                        ' Fill DataSet
                        adpAdapter.Fill(dsDataSet, "Log")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

    ' Accepts only column names, optionally followed by ASC or DESC, separated by commas
    Private Shared Function CheckLogOrderBy(ByVal strOrderBy As String) As String
        ' Returns the text unchanged when it matches. The pattern admits one or more names made of
        ' letters, digits, underscores, dots and square brackets, each optionally followed by ASC
        ' or DESC in any case, separated by commas with optional spaces. "fldLogDateTime DESC,
        ' [fldLogID]" passes, while "fldLogID; DELETE" fails at the semicolon. An empty or
        ' all-space string fails because at least one name is required. Whether the names are real
        ' columns is not checked, so an unknown name fails only at the server.
        If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' Nothing also ends up here. Each caller runs this check inside its Try, so the
            ' ArgumentException reaches them wrapped in an ApplicationException.
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If
        ' The approved text is spliced into the SQL as is, with the caller's spacing and case
        ' kept.
        Return strOrderBy
    End Function

End Class
