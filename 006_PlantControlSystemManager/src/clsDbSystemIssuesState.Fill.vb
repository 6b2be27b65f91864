' Loads rows of the SystemIssuesState table (its three columns) into a caller-supplied DataSet,
' always into a DataTable named "SystemIssuesState". The overloads differ in three ways: where the
' connection comes from (a new connection of their own, the caller's connection, or the caller's
' connection plus transaction), how rows are filtered (not at all, by equality on parameters, by
' LIKE for string parameters, or by a single ID), and whether an ORDER BY from OrderByTerm is
' appended. Each overload builds its SQL text, runs it through a SqlDataAdapter and wraps any
' failure except ThreadAbortException in an ApplicationException.
Imports System.Data.SqlClient
Imports System.Threading

''' <summary>Database Access Layer for table "SystemIssuesState".</summary>
Partial Friend NotInheritable Class clsDbSystemIssuesState

    ''' <summary> Fill the specified DataSet with all rows.</summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Opens its own connection and loads the rows whose columns equal the given parameters;
        ' with no parameters there is no WHERE clause and every row is loaded. SqlDataAdapter.Fill
        ' creates the DataTable if the DataSet lacks it. Otherwise it adds rows to what the table
        ' already holds, refreshing matching rows only when that DataTable has a primary key.
        Try
            Dim strSQL As String
            ' Collects one "[column] = @param" fragment per parameter, in the order the caller
            ' passed them.
            Dim aclsCriteria As New List(Of String)

            ' This fixed column list is what the adapter uses as the DataTable's columns on first
            ' fill.
            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            For Each sprmParam As SqlParameter In aspParams

                ' Each parameter name also supplies the column name, so it must begin with '@'. A
                ' bad name throws here, before any connection opens, and the outer catch below
                ' then wraps this exception a second time.
                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sprmParam.ParameterName)
                End If

                ' Trim strips '@' from both ends, so "@fldSystemIssuesStateActive" becomes
                ' "[fldSystemIssuesStateActive] = @fldSystemIssuesStateActive". The parameter name
                ' must therefore match a column of the table exactly. Values only ever travel as
                ' parameters.
                aclsCriteria.Add("[" + sprmParam.ParameterName.Trim("@"c) + "] = " + sprmParam.ParameterName)
            Next

            ' Example: parameters @fldSystemIssuesStateActive then @fldSystemIssuesStateID give
            ' "WHERE [fldSystemIssuesStateActive] = @fldSystemIssuesStateActive AND
            ' [fldSystemIssuesStateID] = @fldSystemIssuesStateID". The count check keeps an empty
            ' list from producing a bare WHERE.
            If aclsCriteria.Count > 0 Then strSQL += " WHERE " + Join(aclsCriteria.ToArray, " AND ")

            ' The connection is created from Connection.PcsConnectionString and disposed at End
            ' Using, so nothing here is shared with the caller.
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using cmdCommand As New SqlCommand(strSQL, scnConnection)
                    ' Query timeout in seconds; a slower query raises a SqlException, which the
                    ' outer catch wraps.
                    cmdCommand.CommandTimeout = 30
                    ' SqlClient lets a parameter belong to only one command's collection at a
                    ' time. Callers should therefore pass SqlParameter objects that are not
                    ' already attached to another command.
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        ' The table name passed here is what every overload in this class fills,
                        ' so callers can read the results from
                        ' dsDataSet.Tables("SystemIssuesState").
                        daAdapter.Fill(dsDataSet, "SystemIssuesState")
                    End Using
                End Using
                ' Close only runs when the fill succeeds; on an exception the Using block's
                ' Dispose closes the connection instead.
                scnConnection.Close()
            End Using

        Catch exError As ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so callers see the abort itself rather
            ' than an ApplicationException.
            Throw
        Catch exError As Exception
            ' Every other failure, including the '@' check above, reaches the caller as
            ' ApplicationException. It keeps the original as InnerException and appends its
            ' message to this text.
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " + exError.Message, exError)
        End Try
    End Sub

    ''' <summary> Fill the specified DataSet with all rows ordered by the specified fields.</summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="strOrderBy">Fields to order by.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Same filtering as the parameter Fill, plus ordering. The text returned by
        ' OrderByTerm(strOrderBy) is concatenated straight into the SQL rather than passed as a
        ' parameter.
        Try
            Dim strSQL As String
            Dim aclsCriteria As New List(Of String)

            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            ' Builds the equality criteria exactly as the unsorted Fill does: one per parameter,
            ' joined with AND.
            For Each sprmParam As SqlParameter In aspParams

                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sprmParam.ParameterName)
                End If

                ' Example: "@fldSystemIssuesStateDescription" yields
                ' "[fldSystemIssuesStateDescription] = @fldSystemIssuesStateDescription".
                aclsCriteria.Add("[" + sprmParam.ParameterName.Trim("@"c) + "] = " + sprmParam.ParameterName)
            Next

            If aclsCriteria.Count > 0 Then strSQL += " WHERE " + Join(aclsCriteria.ToArray, " AND ")

            ' ORDER BY is placed after any WHERE clause, as SQL requires.
            strSQL += " ORDER BY " + OrderByTerm(strOrderBy)

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Owns and opens its connection, as in Fill; the query is built in full before the
                ' connection is opened.
                scnConnection.Open()

                Using cmdCommand As New SqlCommand(strSQL, scnConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "SystemIssuesState")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " + exError.Message, exError)
        End Try
    End Sub

    ''' <summary> Fill the specified DataSet with all rows like specified criteria.</summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Works like the parameter Fill, except that the comparison operator is chosen per
        ' parameter from the runtime type of its Value.
        Try
            Dim strSQL As String
            Dim aclsCriteria As New List(Of String)

            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            For Each sprmParam As SqlParameter In aspParams

                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sprmParam.ParameterName)
                End If

                ' Only a String value gets LIKE. Wildcards are not added here, so a caller wanting
                ' descriptions that start with "Pump" passes "Pump%", while "Pump" alone behaves
                ' as an exact match.
                If TypeOf sprmParam.Value Is String Then
                    aclsCriteria.Add("[" + sprmParam.ParameterName.Trim("@"c) + "] LIKE " + sprmParam.ParameterName)

                Else
                    ' Values that are not strings (numbers, Booleans, Nothing, DBNull) compare
                    ' with "=". For example, @fldSystemIssuesStateID holding 3 becomes
                    ' "[fldSystemIssuesStateID] = @fldSystemIssuesStateID".
                    aclsCriteria.Add("[" + sprmParam.ParameterName.Trim("@"c) + "] = " + sprmParam.ParameterName)

                End If
            Next

            ' Mixed criteria join with AND, e.g. "WHERE [fldSystemIssuesStateDescription] LIKE
            ' @fldSystemIssuesStateDescription AND [fldSystemIssuesStateActive] =
            ' @fldSystemIssuesStateActive".
            If aclsCriteria.Count > 0 Then strSQL += " WHERE " + Join(aclsCriteria.ToArray, " AND ")

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using cmdCommand As New SqlCommand(strSQL, scnConnection)
                    cmdCommand.CommandTimeout = 30
                    ' All parameters are attached regardless of operator, since every criterion
                    ' names its parameter.
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "SystemIssuesState")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " + exError.Message, exError)
        End Try
    End Sub

    ''' <summary> Fill the specified DataSet with all rows like specified criteria ordered by the specified fields.</summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="strOrderBy">Fields to order by.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Combines FillLike's per-type choice of LIKE or "=" with FillSort's ORDER BY, on a
        ' connection it opens and closes itself.
        Try
            Dim strSQL As String
            Dim aclsCriteria As New List(Of String)

            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            For Each sprmParam As SqlParameter In aspParams

                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sprmParam.ParameterName)
                End If

                ' The String test is made on Value, not on the parameter's DbType, so a string
                ' value gets LIKE even if its DbType says otherwise.
                If TypeOf sprmParam.Value Is String Then
                    aclsCriteria.Add("[" + sprmParam.ParameterName.Trim("@"c) + "] LIKE " + sprmParam.ParameterName)

                Else
                    aclsCriteria.Add("[" + sprmParam.ParameterName.Trim("@"c) + "] = " + sprmParam.ParameterName)

                End If
            Next

            If aclsCriteria.Count > 0 Then strSQL += " WHERE " + Join(aclsCriteria.ToArray, " AND ")

            ' The sort is appended after the LIKE and = criteria.
            strSQL += " ORDER BY " + OrderByTerm(strOrderBy)

            ' As in the other self-connecting overloads, the connection lives only for this one
            ' query.
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using cmdCommand As New SqlCommand(strSQL, scnConnection)
                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "SystemIssuesState")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " + exError.Message, exError)
        End Try
    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldSystemIssuesStateID As Long)
        ' Loads the rows whose fldSystemIssuesStateID equals the given Long. The WHERE clause is
        ' fixed, so no name checks are needed. A call with a single Long argument binds here
        ' rather than to the ParamArray overload.
        Try
            Dim strSQL As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]" + _
                                    " WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using cmdCommand As New SqlCommand(strSQL, scnConnection)
                    cmdCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, giving a BigInt
                    ' parameter.
                    cmdCommand.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "SystemIssuesState")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " + exError.Message, exError)
        End Try
    End Sub

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldSystemIssuesStateID As Long)
        ' ID lookup with ordering. The WHERE and ORDER BY are assembled in one expression before
        ' the connection opens.
        Try
            Dim strSQL As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]" + _
                                    " WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID" + _
                                    " ORDER BY " + OrderByTerm(strOrderBy)

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using cmdCommand As New SqlCommand(strSQL, scnConnection)
                    cmdCommand.CommandTimeout = 30
                    ' The parameter name must match the "@fldSystemIssuesStateID" placeholder in
                    ' strSQL exactly.
                    cmdCommand.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "SystemIssuesState")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " + exError.Message, exError)
        End Try
    End Sub

    ''' <summary> Fill the specified DataSet with all rows delimited by the specified connection.</summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="scConnection">SqlConnection to apply to the SQL command.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' Uses the caller's connection and does not open, close or dispose it. SqlDataAdapter.Fill
        ' opens a closed connection itself and closes it again afterwards, while an already open
        ' connection stays open.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            ' No transaction is set on the command, so if the caller's connection has a pending
            ' transaction SqlClient refuses to run it. The overloads taking an SqlTransaction
            ' exist for that case.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "SystemIssuesState")
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " + exError.Message, exError)
        End Try
    End Sub

    ''' <summary> Fill the specified DataSet with all rows delimited by the specified connection ordered by the specified fields.</summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="strOrderBy">Fields to order by.</param>
    ''' <param name="scConnection">SqlConnection to apply to the SQL command.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        ' Unfiltered load on the caller's connection, ordered by the OrderByTerm result.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]" + _
                        " ORDER BY " + OrderByTerm(strOrderBy)

            ' Only the command and adapter are disposed here; the connection remains the caller's.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "SystemIssuesState")
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " + exError.Message, exError)
        End Try
    End Sub

    ''' <summary> Fill the specified DataSet with all rows delimited by the specified connection matching the specified criteria.</summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="scConnection">SqlConnection to apply to the SQL command.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Equality-filtered load on the caller's connection. The criteria are built as in the
        ' self-connecting Fill, and an empty ParamArray loads every row.
        Try
            Dim strSQL As String
            Dim aclsCriteria As New List(Of String)

            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            For Each sprmParam As SqlParameter In aspParams

                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sprmParam.ParameterName)
                End If

                ' The column name comes from the parameter name with '@' trimmed, so each
                ' parameter must name a real column.
                aclsCriteria.Add("[" + sprmParam.ParameterName.Trim("@"c) + "] = " + sprmParam.ParameterName)
            Next

            If aclsCriteria.Count > 0 Then strSQL += " WHERE " + Join(aclsCriteria.ToArray, " AND ")

            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "SystemIssuesState")
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " + exError.Message, exError)
        End Try
    End Sub

    ''' <summary> Fill the specified DataSet with all rows delimited by the specified connection matching the specified criteria ordered by the specified fields.</summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="strOrderBy">Fields to order by.</param>
    ''' <param name="scConnection">SqlConnection to apply to the SQL command.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Equality filter plus ordering on the caller's connection; ORDER BY is appended after any
        ' WHERE.
        Try
            Dim strSQL As String
            Dim aclsCriteria As New List(Of String)

            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            For Each sprmParam As SqlParameter In aspParams

                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sprmParam.ParameterName)
                End If

                ' Criteria are kept in the caller's parameter order; order does not affect which
                ' rows match.
                aclsCriteria.Add("[" + sprmParam.ParameterName.Trim("@"c) + "] = " + sprmParam.ParameterName)
            Next

            If aclsCriteria.Count > 0 Then strSQL += " WHERE " + Join(aclsCriteria.ToArray, " AND ")

            strSQL += " ORDER BY " + OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "SystemIssuesState")
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " + exError.Message, exError)
        End Try
    End Sub

    ''' <summary> Fill the specified DataSet with all rows delimited by the specified connection like the specified criteria.</summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="scConnection">SqlConnection to apply to the SQL command.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' LIKE-or-equality filter on the caller's connection, with the operator chosen per
        ' parameter as in FillLike.
        Try
            Dim strSQL As String
            Dim aclsCriteria As New List(Of String)

            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            For Each sprmParam As SqlParameter In aspParams

                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sprmParam.ParameterName)
                End If

                ' String values use LIKE, and the caller supplies any '%' or '_' wildcards.
                If TypeOf sprmParam.Value Is String Then
                    aclsCriteria.Add("[" + sprmParam.ParameterName.Trim("@"c) + "] LIKE " + sprmParam.ParameterName)

                Else
                    aclsCriteria.Add("[" + sprmParam.ParameterName.Trim("@"c) + "] = " + sprmParam.ParameterName)

                End If
            Next

            If aclsCriteria.Count > 0 Then strSQL += " WHERE " + Join(aclsCriteria.ToArray, " AND ")

            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "SystemIssuesState")
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " + exError.Message, exError)
        End Try
    End Sub

    ''' <summary> Fill the specified DataSet with all rows delimited by the specified connection like the specified criteria ordered by the specified fields.</summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="strOrderBy">Fields to order by.</param>
    ''' <param name="scConnection">SqlConnection to apply to the SQL command.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' LIKE-or-equality filter with ordering on the caller's connection; no connection state is
        ' changed here.
        Try
            Dim strSQL As String
            Dim aclsCriteria As New List(Of String)

            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            For Each sprmParam As SqlParameter In aspParams

                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sprmParam.ParameterName)
                End If

                ' Same per-type choice as FillLike: String gives LIKE, anything else gives "=".
                If TypeOf sprmParam.Value Is String Then
                    aclsCriteria.Add("[" + sprmParam.ParameterName.Trim("@"c) + "] LIKE " + sprmParam.ParameterName)

                Else
                    aclsCriteria.Add("[" + sprmParam.ParameterName.Trim("@"c) + "] = " + sprmParam.ParameterName)

                End If
            Next

            If aclsCriteria.Count > 0 Then strSQL += " WHERE " + Join(aclsCriteria.ToArray, " AND ")

            strSQL += " ORDER BY " + OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "SystemIssuesState")
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " + exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' ID lookup on the caller's connection; the fixed WHERE takes the single BigInt parameter.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldSystemIssuesStateID As Long)
        Try
            Dim strSQL As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]" + _
                                    " WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "SystemIssuesState")
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " + exError.Message, exError)
        End Try
    End Sub

    ''' <summary>
    ''' ID lookup with ordering on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldSystemIssuesStateID As Long)
        Try
            Dim strSQL As String = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]" + _
                                    " WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID" + _
                                    " ORDER BY " + OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "SystemIssuesState")
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " + exError.Message, exError)
        End Try
    End Sub

    ''' <summary> Fill the specified DataSet with all rows delimited by the specified transaction.</summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="stTransaction">SqlTransaction to apply to the SQL command.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' Unfiltered load that runs inside the caller's transaction. The transaction must belong
        ' to scConnection, so the read sees that transaction's uncommitted changes.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            ' Passing the transaction to the constructor enlists the command; without it SqlClient
            ' rejects a command on a connection with a pending transaction.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "SystemIssuesState")
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " + exError.Message, exError)
        End Try
    End Sub

    ''' <summary> Fill the specified DataSet with all rows delimited by the specified transaction ordered by the specified fields.</summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="strOrderBy">Fields to order by.</param>
    ''' <param name="stTransaction">SqlTransaction to apply to the SQL command.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' Unfiltered, ordered load inside the caller's transaction; the caller still owns the
        ' connection and the commit or rollback.
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]" + _
                        " ORDER BY " + OrderByTerm(strOrderBy)

            ' The command is enlisted in stTransaction, as in the unsorted transaction overload.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "SystemIssuesState")
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " + exError.Message, exError)
        End Try
    End Sub

    ''' <summary> Fill the specified DataSet with all rows delimited by the specified transaction matching the specified parameter values.</summary>
    ''' <param name="dsDataSet">DataSet to fill.</param>
    ''' <param name="stTransaction">SqlTransaction to apply to the SQL command.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Equality-filtered load inside the caller's transaction. The criteria are built from
        ' parameter names exactly as in the other equality overloads.
        Try
            Dim strSQL As String
            Dim aclsCriteria As New List(Of String)

            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"

            For Each sprmParam As SqlParameter In aspParams

                If Not sprmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sprmParam.ParameterName)
                End If

                ' Example: "@fldSystemIssuesStateActive" yields "[fldSystemIssuesStateActive] =
                ' @fldSystemIssuesStateActive".
                aclsCriteria.Add("[" + sprmParam.ParameterName.Trim("@"c) + "] = " + sprmParam.ParameterName)
            Next

            If aclsCriteria.Count > 0 Then strSQL += " WHERE " + Join(aclsCriteria.ToArray, " AND ")

            ' Both the connection and the transaction come from the caller; only the command and
            ' adapter are disposed here.
            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "SystemIssuesState")
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw
        Catch exError As Exception
            ' Like every overload, this wraps the failure and leaves the transaction open, so the
            ' caller decides whether to roll back.
            Throw New ApplicationException("clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " + exError.Message, exError)
        End Try
    End Sub

End Class
