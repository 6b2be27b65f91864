' Reads rows of the PosSafeDrop table into a caller's DataSet under the table name PosSafeDrop,
' through shared overloads that differ only in where the connection comes from and how rows are
' filtered and ordered. Each one builds a single SELECT of the same six columns. It may add a
' WHERE clause, either built from the caller's parameter names or a fixed SafeDropGuid match, and
' may append an ORDER BY term from OrderByTerm, then runs the statement through a SqlDataAdapter.
' Overloads without a connection argument create and dispose their own connection from
' Connection.PcsConnectionString, while the others run on the caller's connection and, where
' given, its transaction. Every failure other than a thread abort is rethrown as an
' ApplicationException that keeps the original as its inner exception.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbPosSafeDrop

    ''' <summary>
    ''' Handles CRUD level database access to PosSafeDrop table
    ''' </summary>

#Region " General "

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim spParam As SqlParameter

            ' Holds one condition per parameter in the order the parameters were passed, so the
            ' WHERE text follows argument order.
            Dim astrFilters As New System.Collections.Generic.List(Of String)

            strSelect = _
                "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID]," & _
                " [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"

            For Each spParam In aspParams

                ' The name serves as both the placeholder and, once stripped, the column name, so
                ' a name without '@' could not be bound by SQL Server. The check rejects it before
                ' the connection is opened. Because this throw sits inside the Try, the caller
                ' receives it wrapped by the catch at the end of the method.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The branch depends on the runtime type of Value, so a value of Nothing or DBNull
                ' is not a String and falls to the equality branch. Under LIKE, a string without
                ' wildcards behaves much like equality; the caller widens the match by putting %
                ' or _ inside the value.
                If TypeOf spParam.Value Is String Then
                    ' Trim strips '@' from both ends of the name, so "@SafeDropUser" becomes the
                    ' bracketed column [SafeDropUser] while the placeholder keeps the full name.
                    astrFilters.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    astrFilters.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If

            Next

            ' Skipping the clause when the list is empty avoids a bare WHERE. Join puts AND only
            ' between conditions, so a single parameter yields one condition with no AND.
            If astrFilters.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(astrFilters.ToArray, " AND ")
            End If

            ' This connection is created and owned here; the Using block disposes it even when
            ' opening, execution or filling throws.
            Using cnSql As New SqlConnection(Connection.PcsConnectionString)

                ' The connection is opened before the adapter runs, so the adapter uses it as it
                ' is rather than opening and closing it on its own.
                cnSql.Open()

                Using cmSql As New SqlCommand(strSelect, cnSql)

                    ' Allows the query thirty seconds before SqlClient raises a timeout, which the
                    ' caller receives wrapped by the catch below.
                    cmSql.CommandTimeout = 30

                    ' The caller's parameter objects are bound directly. Their names always match
                    ' the placeholders in the WHERE text because both come from the same
                    ' ParameterName.
                    cmSql.Parameters.AddRange(aspParams)

                    Using daSql As New SqlDataAdapter(cmSql)

                        ' Rows go into the DataSet table named PosSafeDrop. The adapter creates
                        ' that table on first use and adds rows to an existing one, merging by key
                        ' where the table has a primary key, so repeated calls on one DataSet
                        ' accumulate rows instead of replacing them.
                        daSql.Fill(dsDataSet, "PosSafeDrop")

                    End Using

                End Using

                ' Closes the connection before the Using block disposes it; if an exception skips
                ' this line, disposal still closes it.
                cnSql.Close()

            End Using

        Catch threx As Threading.ThreadAbortException

            ' A thread abort is passed on unwrapped so it keeps its own type for any code that
            ' handles it.
            Throw

        Catch ex As Exception

            ' Every other failure, including the '@' check, SQL errors and timeouts, becomes an
            ' ApplicationException whose message holds the table name and the original message,
            ' with the original kept as InnerException.
            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same as FillLike on a new connection, with strOrderBy appended verbatim after ORDER BY. It
    ''' must be a valid sort list such as "[SafeDropDate] DESC". An empty string leaves the rows
    ''' unsorted.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim spParam As SqlParameter

            Dim astrFilters As New System.Collections.Generic.List(Of String)

            strSelect = _
                "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID]," & _
                " [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"

            ' Filter building matches FillLike exactly, so the same naming rule and
            ' LIKE-or-equality choice apply.
            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    astrFilters.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    astrFilters.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If

            Next

            If astrFilters.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(astrFilters.ToArray, " AND ")
            End If

            ' The sort goes after the WHERE clause because SQL requires ORDER BY last. Whatever
            ' OrderByTerm returns is placed into the statement text itself rather than bound as a
            ' parameter, so it must be valid sort syntax for the statement to run.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnSql As New SqlConnection(Connection.PcsConnectionString)

                cnSql.Open()

                Using cmSql As New SqlCommand(strSelect, cnSql)

                    cmSql.CommandTimeout = 30

                    cmSql.Parameters.AddRange(aspParams)

                    Using daSql As New SqlDataAdapter(cmSql)

                        daSql.Fill(dsDataSet, "PosSafeDrop")

                    End Using

                End Using

                cnSql.Close()

            End Using

        Catch threx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Fill DataSet "

    ''' <summary>
    ''' Executes SELECT on PosSafeDrop table using the global connection string
    ''' Fills given dataset
    ''' </summary>
    ''' <param name="dsDataSet">Receives data results from table retrieval</param>
    ''' <param name="guidSafeDropGuid">Value for WHERE clause work</param>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal guidSafeDropGuid As System.Guid)

        Try

            Dim strSelect As String

            ' The filter is fixed to the SafeDropGuid column and bound as a parameter, so the guid
            ' value never enters the SQL text. A guid with no matching row adds no rows to the
            ' target table.
            strSelect = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]" & _
                " FROM [PosSafeDrop]" & _
                " WHERE [SafeDropGuid] = @SafeDropGuid"

            Using cnSql As New SqlConnection(Connection.PcsConnectionString)

                cnSql.Open()

                Using cmSql As New SqlCommand(strSelect, cnSql)

                    cmSql.CommandTimeout = 30

                    ' AddWithValue infers a uniqueidentifier parameter from the Guid, so the
                    ' comparison is made on guid values rather than text.
                    cmSql.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                    Using daSql As New SqlDataAdapter(cmSql)

                        daSql.Fill(dsDataSet, "PosSafeDrop")

                    End Using

                End Using

                cnSql.Close()

            End Using

        Catch threx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Executes SELECT on PosSafeDrop table using the global connection string
    ''' Sorts and fills given dataset
    ''' </summary>
    ''' <param name="dsDataSet">Receives data results from table retrieval</param>
    ''' <param name="strOrderBy">SQL ORDER BY clause for SELECT statement</param>
    ''' <param name="guidSafeDropGuid">Value for WHERE clause work</param>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal guidSafeDropGuid As System.Guid)

        Try

            Dim strSelect As String

            ' The sort term is built into the statement inside the Try before any connection
            ' exists, so an exception from OrderByTerm is also wrapped by the catch below.
            strSelect = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]" & _
                " FROM [PosSafeDrop]" & _
                " WHERE [SafeDropGuid] = @SafeDropGuid" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnSql As New SqlConnection(Connection.PcsConnectionString)

                cnSql.Open()

                Using cmSql As New SqlCommand(strSelect, cnSql)

                    cmSql.CommandTimeout = 30

                    cmSql.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                    Using daSql As New SqlDataAdapter(cmSql)

                        daSql.Fill(dsDataSet, "PosSafeDrop")

                    End Using

                End Using

                cnSql.Close()

            End Using

        Catch threx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Executes SELECT on PosSafeDrop table using given sql Connection
    ''' Fills given dataset
    ''' </summary>
    ''' <param name="dsDataSet">Receives data results from table retrieval</param>
    ''' <param name="scConnection">Sql Connection</param>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        Try

            Dim strSelect As String

            ' No WHERE clause, so every row of the table is read.
            strSelect = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"

            ' The command uses the caller's connection and never opens or closes it here. If the
            ' connection is closed, the adapter's Fill opens it for the read and closes it again;
            ' if it is open, it stays open. If the connection has a pending local transaction,
            ' SqlClient rejects a command with no transaction assigned, so use the stTransaction
            ' overloads in that case.
            Using cmSql As New SqlCommand(strSelect, scConnection)

                cmSql.CommandTimeout = 30

                Using daSql As New SqlDataAdapter(cmSql)

                    daSql.Fill(dsDataSet, "PosSafeDrop")

                End Using

            End Using

        Catch threx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Executes SELECT on PosSafeDrop table using given sql Connection
    ''' Sorts and fills given dataset
    ''' </summary>
    ''' <param name="dsDataSet">Receives data results from table retrieval</param>
    ''' <param name="strOrderBy">SQL ORDER BY clause for SELECT statement</param>
    ''' <param name="scConnection">Sql Connection</param>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        Try

            Dim strSelect As String

            ' Sorts the whole table, with no filter applied.
            strSelect = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]" & _
                " FROM [PosSafeDrop]" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmSql As New SqlCommand(strSelect, scConnection)

                cmSql.CommandTimeout = 30

                Using daSql As New SqlDataAdapter(cmSql)

                    daSql.Fill(dsDataSet, "PosSafeDrop")

                End Using

            End Using

        Catch threx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Executes SELECT on PosSafeDrop table using given sql Connection
    ''' Fills given dataset
    ''' </summary>
    ''' <param name="dsDataSet">Receives data results from table retrieval</param>
    ''' <param name="scConnection">Sql Connection</param>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSelect As String
            Dim spParam As SqlParameter

            Dim astrFilters As New System.Collections.Generic.List(Of String)

            strSelect = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"

            ' Unlike FillLike, every parameter becomes an equality test whatever its value type,
            ' so a string value must match exactly and % is compared literally. A DBNull value
            ' gives a comparison with NULL, which does not match rows whose column is NULL while
            ' ANSI_NULLS is on.
            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' For example, @SafeDropTerminal = 3 gives the condition [SafeDropTerminal] =
                ' @SafeDropTerminal.
                astrFilters.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)

            Next

            If astrFilters.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(astrFilters.ToArray, " AND ")
            End If

            Using cmSql As New SqlCommand(strSelect, scConnection)

                cmSql.CommandTimeout = 30

                ' SqlClient binds parameters by name, so their order in the array need not follow
                ' the order of the WHERE conditions.
                cmSql.Parameters.AddRange(aspParams)

                Using daSql As New SqlDataAdapter(cmSql)

                    daSql.Fill(dsDataSet, "PosSafeDrop")

                End Using

            End Using

        Catch threx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Executes SELECT on PosSafeDrop table using given sql Connection
    ''' Sorts and fills given dataset
    ''' </summary>
    ''' <param name="dsDataSet">Receives data results from table retrieval</param>
    ''' <param name="strOrderBy">SQL ORDER BY clause for SELECT statement</param>
    ''' <param name="scConnection">Sql Connection</param>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSelect As String
            Dim spParam As SqlParameter

            Dim astrFilters As New System.Collections.Generic.List(Of String)

            strSelect = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"

            ' Same equality-only filter as the Fill overload with parameters; the only difference
            ' is the ORDER BY appended afterwards.
            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                astrFilters.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)

            Next

            If astrFilters.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(astrFilters.ToArray, " AND ")
            End If

            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmSql As New SqlCommand(strSelect, scConnection)

                cmSql.CommandTimeout = 30

                cmSql.Parameters.AddRange(aspParams)

                Using daSql As New SqlDataAdapter(cmSql)

                    daSql.Fill(dsDataSet, "PosSafeDrop")

                End Using

            End Using

        Catch threx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same LIKE-or-equality filter as the first FillLike, but run on the caller's connection. That
    ''' connection is neither opened nor disposed here, so its state after the call matches its
    ''' state before.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSelect As String
            Dim spParam As SqlParameter

            Dim astrFilters As New System.Collections.Generic.List(Of String)

            strSelect = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A string value selects LIKE and anything else, including Nothing, selects
                ' equality.
                If TypeOf spParam.Value Is String Then
                    astrFilters.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    astrFilters.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If

            Next

            If astrFilters.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(astrFilters.ToArray, " AND ")
            End If

            ' The connection is not owned here, so only the command and the adapter are disposed;
            ' no Close follows.
            Using cmSql As New SqlCommand(strSelect, scConnection)

                cmSql.CommandTimeout = 30

                cmSql.Parameters.AddRange(aspParams)

                Using daSql As New SqlDataAdapter(cmSql)

                    daSql.Fill(dsDataSet, "PosSafeDrop")

                End Using

            End Using

        Catch threx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Connection-taking counterpart of the first FillLikeSort. It applies the LIKE-or-equality
    ''' filter, then the sort, then reads on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSelect As String
            Dim spParam As SqlParameter

            Dim astrFilters As New System.Collections.Generic.List(Of String)

            strSelect = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    astrFilters.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    astrFilters.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If

            Next

            If astrFilters.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(astrFilters.ToArray, " AND ")
            End If

            ' The sort is appended after the filters, which must already be in the text.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmSql As New SqlCommand(strSelect, scConnection)

                cmSql.CommandTimeout = 30

                cmSql.Parameters.AddRange(aspParams)

                Using daSql As New SqlDataAdapter(cmSql)

                    daSql.Fill(dsDataSet, "PosSafeDrop")

                End Using

            End Using

        Catch threx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Executes SELECT on PosSafeDrop table using given sql Connection
    ''' Fills given dataset
    ''' </summary>
    ''' <param name="dsDataSet">Receives data results from table retrieval</param>
    ''' <param name="scConnection">Sql Connection</param>
    ''' <param name="guidSafeDropGuid">Value for WHERE clause work</param>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal guidSafeDropGuid As System.Guid)

        Try

            Dim strSelect As String

            ' Same key lookup as the first guid overload, run on the caller's connection.
            strSelect = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]" & _
                " FROM [PosSafeDrop]" & _
                " WHERE [SafeDropGuid] = @SafeDropGuid"

            Using cmSql As New SqlCommand(strSelect, scConnection)

                cmSql.CommandTimeout = 30

                ' Bound by name to the fixed @SafeDropGuid placeholder in the text above.
                cmSql.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                Using daSql As New SqlDataAdapter(cmSql)

                    daSql.Fill(dsDataSet, "PosSafeDrop")

                End Using

            End Using

        Catch threx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Executes SELECT on PosSafeDrop table using given sql Connection
    ''' Sorts and fills given dataset
    ''' </summary>
    ''' <param name="dsDataSet">Receives data results from table retrieval</param>
    ''' <param name="strOrderBy">SQL ORDER BY clause for SELECT statement</param>
    ''' <param name="scConnection">Sql Connection</param>
    ''' <param name="guidSafeDropGuid">Value for WHERE clause work</param>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidSafeDropGuid As System.Guid)

        Try

            Dim strSelect As String

            ' Key match and sort are fixed in one literal; only the OrderByTerm result varies
            ' between calls.
            strSelect = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]" & _
                " FROM [PosSafeDrop]" & _
                " WHERE [SafeDropGuid] = @SafeDropGuid" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmSql As New SqlCommand(strSelect, scConnection)

                cmSql.CommandTimeout = 30

                cmSql.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                Using daSql As New SqlDataAdapter(cmSql)

                    daSql.Fill(dsDataSet, "PosSafeDrop")

                End Using

            End Using

        Catch threx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Executes SELECT on PosSafeDrop table using given sql Connection and Transaction
    ''' Fills given dataset
    ''' </summary>
    ''' <param name="dsDataSet">Receives data results from table retrieval</param>
    ''' <param name="scConnection">Sql Connection</param>
    ''' <param name="stTransaction">Sql Transaction</param>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try

            Dim strSelect As String

            ' Reads every row, with no filter.
            strSelect = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"

            ' Giving the transaction to the command makes the read run inside the caller's open
            ' transaction, so it sees changes that transaction has not yet committed. The
            ' transaction must belong to scConnection, or SqlClient rejects the command. Commit
            ' and rollback stay with the caller, because nothing here ends the transaction.
            Using cmSql As New SqlCommand(strSelect, scConnection, stTransaction)

                cmSql.CommandTimeout = 30

                Using daSql As New SqlDataAdapter(cmSql)

                    daSql.Fill(dsDataSet, "PosSafeDrop")

                End Using

            End Using

        Catch threx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Executes SELECT on PosSafeDrop table using given sql Connection and Transaction
    ''' Sorts and fills given dataset
    ''' </summary>
    ''' <param name="dsDataSet">Receives data results from table retrieval</param>
    ''' <param name="strOrderBy">SQL ORDER BY clause for SELECT statement</param>
    ''' <param name="scConnection">Sql Connection</param>
    ''' <param name="stTransaction">Sql Transaction</param>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try

            Dim strSelect As String

            strSelect = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]" & _
                " FROM [PosSafeDrop]" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            ' The transaction is attached the same way as in the unsorted overload; only the ORDER
            ' BY differs.
            Using cmSql As New SqlCommand(strSelect, scConnection, stTransaction)

                cmSql.CommandTimeout = 30

                Using daSql As New SqlDataAdapter(cmSql)

                    daSql.Fill(dsDataSet, "PosSafeDrop")

                End Using

            End Using

        Catch threx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Executes SELECT on PosSafeDrop table using given sql Connection and Transaction
    ''' Fills given dataset
    ''' </summary>
    ''' <param name="dsDataSet">Receives data results from table retrieval</param>
    ''' <param name="scConnection">Sql Connection</param>
    ''' <param name="stTransaction">Sql Transaction</param>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSelect As String
            Dim spParam As SqlParameter

            Dim astrFilters As New System.Collections.Generic.List(Of String)

            strSelect = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"

            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Equality-only filter built the same way as in the other Fill overloads that take
                ' parameters.
                astrFilters.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)

            Next

            If astrFilters.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(astrFilters.ToArray, " AND ")
            End If

            ' The statement runs inside the caller's transaction, with the filter parameters bound
            ' below.
            Using cmSql As New SqlCommand(strSelect, scConnection, stTransaction)

                cmSql.CommandTimeout = 30

                cmSql.Parameters.AddRange(aspParams)

                Using daSql As New SqlDataAdapter(cmSql)

                    daSql.Fill(dsDataSet, "PosSafeDrop")

                End Using

            End Using

        Catch threx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Executes SELECT on PosSafeDrop table using given sql Connection and Transaction
    ''' Sorts and fills given dataset
    ''' </summary>
    ''' <param name="dsDataSet">Receives data results from table retrieval</param>
    ''' <param name="strOrderBy">SQL ORDER BY clause for SELECT statement</param>
    ''' <param name="scConnection">Sql Connection</param>
    ''' <param name="stTransaction">Sql Transaction</param>
    ''' <remarks>
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSelect As String
            Dim spParam As SqlParameter

            Dim astrFilters As New System.Collections.Generic.List(Of String)

            strSelect = "SELECT [SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]" & _
                " FROM [PosSafeDrop]"

            For Each spParam In aspParams

                ' The '@' check runs before any command is created, so a bad name never reaches
                ' the transaction.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                astrFilters.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)

            Next

            If astrFilters.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(astrFilters.ToArray, " AND ")
            End If

            ' strOrderBy is not checked here. An empty value leaves the rows unsorted; an invalid
            ' value only fails when the server parses the statement, and that error comes back
            ' wrapped in an ApplicationException.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmSql As New SqlCommand(strSelect, scConnection, stTransaction)

                cmSql.CommandTimeout = 30

                ' Parameters are attached after the full text, including ORDER BY, has been built,
                ' and each one is bound by its name.
                cmSql.Parameters.AddRange(aspParams)

                Using daSql As New SqlDataAdapter(cmSql)

                    daSql.Fill(dsDataSet, "PosSafeDrop")

                End Using

            End Using

        Catch threx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosSafeDrop.Fill: Error retrieving data from table ""PosSafeDrop"": " & ex.Message, ex)

        End Try

    End Sub


#End Region

End Class
