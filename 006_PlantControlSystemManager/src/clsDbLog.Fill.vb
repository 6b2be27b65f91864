' Loads rows of the Log table (fldLogID, fldLogDateTime, fldOperatorCode, fldLogDescription,
' fldLogTypeID) into a caller's DataSet, under the table name "Log", through a family of shared
' overloads. The overloads differ in four ways. They either open their own connection from
' modGlobals.Connection.PcsConnectionString or use a caller's connection, which may be enlisted in
' a caller's transaction. They filter by one fldLogID, by a list of SqlParameters, or not at all.
' The FillLike variants match string parameters with LIKE, while the others match every parameter
' with =, and the Sort variants append an ORDER BY built by OrderByTerm. Every overload builds its
' SELECT text, runs it through a SqlDataAdapter with a 30-second timeout, and wraps any failure
' except a thread abort in an ApplicationException whose inner exception is the original.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbLog

#Region " Custom Fill Methods "

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSqlSelect As String
            Dim strParamClauses As New List(Of String)
            ' The column list is the same in every overload here, so each query returns these five
            ' columns in this order, whatever the filter or sort.
            strSqlSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                ' The check runs inside the Try, so this ApplicationException is caught by the
                ' general handler below and rethrown wrapped, with the table error prefix in front
                ' of this message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value. Only a .NET String gets LIKE,
                ' so wildcards such as % or _ inside it take effect. A value that is Nothing,
                ' DBNull, a number, a date or a SqlString falls through to equality.
                If TypeOf spParam.Value Is String Then
                    ' Trim strips every '@' from both ends of the name. So "@fldLogDescription"
                    ' yields the column [fldLogDescription], while the clause still refers to the
                    ' parameter by its full name.
                    strParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Clauses are joined with AND, so each extra parameter narrows the result. An empty
            ' ParamArray skips the WHERE and selects every row.
            If strParamClauses.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(strParamClauses.ToArray(), " AND ")
            End If
            ' This overload owns its connection: it is opened here and disposed on leaving the
            ' Using block, also when Fill throws, so no connection stays open between calls.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlCommand(strSqlSelect, scConnection)
                    ' The timeout is in seconds. A query running longer raises a SqlException,
                    ' which the general Catch below wraps.
                    cmCommand.CommandTimeout = 30
                    ' The caller's SqlParameter objects themselves are attached to this command,
                    ' so their names must match the placeholders written into the clauses above.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        ' Rows go into the DataTable named "Log" in dsDataSet, which is created if
                        ' missing. If the table already exists, the new rows are added to it, so
                        ' repeated calls accumulate rows unless the table has a primary key that
                        ' lets matching rows be refreshed.
                        daAdapter.Fill(dsDataSet, "Log")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so the general handler below never turns it
            ' into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped, with the original kept as InnerException; this
            ' covers the name check above, an unknown column name and a timeout. The prefix reads
            ' clsDbLog.Fill in every overload of this file, whichever one failed.
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters the same way as the FillLike above and then sorts by the term OrderByTerm returns
    ''' for strOrderBy. The sort is applied after both LIKE and equality filtering.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSqlSelect As String
            Dim strParamClauses As New List(Of String)
            strSqlSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, @fldLogDateTime holding a Date gets '=' and matches only that exact
                ' timestamp. A String in the same parameter would get LIKE instead.
                If TypeOf spParam.Value Is String Then
                    strParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters, the text goes straight from FROM [Log] to ORDER BY, so the whole
            ' table is returned sorted.
            If strParamClauses.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(strParamClauses.ToArray(), " AND ")
            End If
            ' strOrderBy is inserted verbatim after ORDER BY and must be valid SQL for this
            ' select, for example "[fldLogDateTime] DESC".
            strSqlSelect &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' The connection string comes from modGlobals each time, so every call opens and
            ' disposes its own connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlCommand(strSqlSelect, scConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        ' Results land in the "Log" table of dsDataSet, just as in FillLike; this
                        ' overload adds only the ORDER BY.
                        daAdapter.Fill(dsDataSet, "Log")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Loads the Log rows whose fldLogID equals the given value, on a connection of its own. The ID
    ''' is bound as a parameter, not written into the SQL text.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldLogID As Long)
        Try
            Dim strSqlSelect As String
            strSqlSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]" & _
                            " WHERE [fldLogID] = @fldLogID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlCommand(strSqlSelect, scConnection)
                    cmCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, which maps to
                    ' bigint.
                    cmCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        ' If no row has this ID, the "Log" table is still created when missing,
                        ' but it gains no rows.
                        daAdapter.Fill(dsDataSet, "Log")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The ORDER BY follows the single WHERE condition, so the sort only orders the rows that share
    ''' this ID.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldLogID As Long)
        Try
            Dim strSqlSelect As String
            strSqlSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]" & _
                            " WHERE [fldLogID] = @fldLogID ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlCommand(strSqlSelect, scConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        daAdapter.Fill(dsDataSet, "Log")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the whole Log table through a connection that the caller supplies and keeps ownership
    ''' of. This method never disposes it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Try
            Dim strSqlSelect As String
            strSqlSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            ' No transaction is set on this command. If the caller's connection has an active
            ' local transaction, SqlClient refuses to run the command, and one of the overloads
            ' taking a SqlTransaction is needed instead.
            Using cmCommand As New SqlCommand(strSqlSelect, scConnection)
                cmCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ' SqlDataAdapter.Fill opens a closed connection for the call and closes it
                    ' again, and it leaves an already open connection open, so either state of
                    ' scConnection works.
                    daAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the unfiltered Fill on a caller's connection, with the OrderByTerm result appended,
    ''' so every row of Log comes back sorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            Dim strSqlSelect As String
            strSqlSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]" & _
                            " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmCommand As New SqlCommand(strSqlSelect, scConnection)
                cmCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike FillLike, every parameter becomes an equality test, strings included. So a value of
    ''' "OP%" matches only the literal text OP% in that column.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSqlSelect As String
            Dim strParamClauses As New List(Of String)
            strSqlSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with '@' trimmed from both ends, e.g.
                ' @fldLogTypeID becomes [fldLogTypeID] = @fldLogTypeID.
                strParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If strParamClauses.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(strParamClauses.ToArray(), " AND ")
            End If
            Using cmCommand As New SqlCommand(strSqlSelect, scConnection)
                cmCommand.CommandTimeout = 30
                ' The parameters are attached to this command under the same names used in the
                ' clauses. A name that matches no Log column fails when the query runs and is
                ' wrapped below.
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality-only filtering on a caller's connection, then sorted. The arguments are ordered
    ''' with strOrderBy before the connection, so the ParamArray can stay last.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSqlSelect As String
            Dim strParamClauses As New List(Of String)
            strSqlSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If strParamClauses.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(strParamClauses.ToArray(), " AND ")
            End If
            ' The ORDER BY must come after the WHERE in SQL, which is why it is appended only once
            ' the clauses are joined.
            strSqlSelect &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmCommand As New SqlCommand(strSqlSelect, scConnection)
                cmCommand.CommandTimeout = 30
                ' If a clause list was built, each placeholder in it has its parameter here. If
                ' the list is empty, the collection stays empty and the plain sorted SELECT runs.
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

#Region " Custom Fill Methods "

    ''' <summary>
    ''' LIKE-for-strings filtering, as in the first FillLike, but on the caller's connection, which
    ''' is neither opened nor disposed here.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSqlSelect As String
            Dim strParamClauses As New List(Of String)
            strSqlSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The runtime type of Value picks the operator: only a String gets LIKE, and
                ' anything else, including Nothing or DBNull, gets '='.
                If TypeOf spParam.Value Is String Then
                    strParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If strParamClauses.Count > 0 Then
                ' Several parameters are ANDed, so a row must satisfy every LIKE and every
                ' equality test to be loaded.
                strSqlSelect &= " WHERE " & Join(strParamClauses.ToArray(), " AND ")
            End If
            Using cmCommand As New SqlCommand(strSqlSelect, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines LIKE filtering on a caller's connection with the OrderByTerm sort. The sort is
    ''' appended after the WHERE, and the caller keeps ownership of scConnection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSqlSelect As String
            Dim strParamClauses As New List(Of String)
            strSqlSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, @fldLogDescription holding "%valve%" gets LIKE and matches any
                ' description containing valve. Passing the Long 5 under @fldLogID instead gives
                ' an exact match.
                If TypeOf spParam.Value Is String Then
                    strParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If strParamClauses.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(strParamClauses.ToArray(), " AND ")
            End If
            ' Appended after the optional WHERE; with no parameters, the full table is returned in
            ' the order OrderByTerm describes.
            strSqlSelect &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmCommand As New SqlCommand(strSqlSelect, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Single-ID lookup on a caller's connection. Fill opens and closes that connection only if it
    ''' was closed, as described above.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldLogID As Long)
        Try
            Dim strSqlSelect As String
            strSqlSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]" & _
                            " WHERE [fldLogID] = @fldLogID"
            Using cmCommand As New SqlCommand(strSqlSelect, scConnection)
                cmCommand.CommandTimeout = 30
                ' The parameter name here must match the @fldLogID placeholder in the text above,
                ' or SQL Server reports an undeclared variable, which is wrapped below.
                cmCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Single-ID lookup with a sort, on the caller's connection. The ORDER BY follows the WHERE in
    ''' the same string.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldLogID As Long)
        Try
            Dim strSqlSelect As String
            strSqlSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]" & _
                            " WHERE [fldLogID] = @fldLogID ORDER BY " & OrderByTerm(strOrderBy)
            Using cmCommand As New SqlCommand(strSqlSelect, scConnection)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The command is enlisted in stTransaction, which must belong to scConnection. Reading inside
    ''' the caller's transaction lets this query see changes that transaction has made but not yet
    ''' committed.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSqlSelect As String
            strSqlSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            ' Passing the transaction to the constructor is what allows the command to run while
            ' the connection has that transaction open.
            Using cmCommand As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Whole table, sorted, inside the caller's transaction; the connection and transaction stay
    ''' owned by the caller and are never committed or disposed here.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSqlSelect As String
            strSqlSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]" & _
                            " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmCommand As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSqlSelect As String
            Dim strParamClauses As New List(Of String)
            strSqlSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If strParamClauses.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(strParamClauses.ToArray(), " AND ")
            End If
            ' Both scConnection and stTransaction are given to the command, so the filtered read
            ' joins the caller's unit of work.
            Using cmCommand As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filtering and sorting inside the caller's transaction. The WHERE is built first and
    ''' the OrderByTerm result is appended after it.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSqlSelect As String
            Dim strParamClauses As New List(Of String)
            strSqlSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in the other equality overloads, a String value is compared with '=', so LIKE
                ' wildcards in it are not interpreted.
                strParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If strParamClauses.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(strParamClauses.ToArray(), " AND ")
            End If
            strSqlSelect &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmCommand As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    daAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

#Region " Custom Fill Methods "

    ''' <summary>
    ''' LIKE-for-strings filtering inside the caller's transaction. It mirrors the other FillLike
    ''' overloads, apart from enlisting the command in stTransaction.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSqlSelect As String
            Dim strParamClauses As New List(Of String)
            strSqlSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a String Value gets LIKE; every other value type falls through to '='.
                If TypeOf spParam.Value Is String Then
                    strParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParamClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If strParamClauses.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(strParamClauses.ToArray(), " AND ")
            End If
            ' The command joins stTransaction on scConnection. The parameters are attached next,
            ' and Fill then reads within that transaction.
            Using cmCommand As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmCommand)
                    ' Rows are added to the "Log" table of dsDataSet, as in every overload here,
                    ' and that table is created if the DataSet lacks it.
                    daAdapter.Fill(dsDataSet, "Log")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
