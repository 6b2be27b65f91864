Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbProductType

#Region " Public Constants "

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Returns a new clsRalbetoDsProductType holding the rows whose ProductTypeID equals the
    ''' argument, read on the caller's connection inside the caller's transaction. When no row
    ''' matches, the returned object holds no rows in that table rather than being Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal intProductTypeID As Integer) As clsRalbetoDsProductType

        Try
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductType] FROM [ProductType] WHERE [ProductTypeID] = @ProductTypeID"

            ' SqlClient refuses to run a command on a connection with a pending local transaction
            ' unless the command carries that transaction, so passing stTransaction lets this read
            ' run inside the caller's unit of work and see its uncommitted changes. With a
            ' transaction the connection is already open; with Nothing and a closed connection,
            ' the adapter opens and closes it itself.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Fifteen seconds instead of the provider's default of thirty; a slower query
                ' raises a SqlException that the catch below wraps.
                scCommand.CommandTimeout = 15
                ' AddWithValue infers an Int parameter from the Integer argument, so the ID
                ' travels as a typed parameter and never becomes part of the SQL text.
                scCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)

                Using adAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The result is created before Fill runs; if Fill throws, control goes to the
                    ' catch, so the caller never receives a partly filled object.
                    GetDataSet = New clsRalbetoDsProductType

                    ' Fill(DataSet, String) writes the rows into the table named by
                    ' FieldNameProductType, adding that table with the query's schema if the
                    ' DataSet does not already define it.
                    adAdapter.Fill(GetDataSet, FieldNameProductType)
                End Using
            End Using
            ' Leaves with the value already assigned to the function name above.
            Exit Function

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrown as is so an abort is never wrapped in the ApplicationException below and
            ' keeps its own type for callers that test for it.
            Throw

        Catch exError As Exception
            ' The message names the method and table, and the original exception is kept as
            ' InnerException so its type and stack trace survive the wrapping.
            Throw New ApplicationException("clsRalbetoDbProductType.GetDataSet: Error retrieving data from table ""ProductType"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' Same query, transaction handling and result as GetDataSet; only the method name in the error
    ''' message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal intProductTypeID As Integer) As clsRalbetoDsProductType

        Try
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductType] FROM [ProductType] WHERE [ProductTypeID] = @ProductTypeID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)

                Using adAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New clsRalbetoDsProductType

                    adAdapter.Fill(GetRecord, FieldNameProductType)
                End Using
            End Using
            Exit Function

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetRecord: Error retrieving data from table ""ProductType"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' Builds an equality filter from the supplied parameters and runs it on the caller's
    ''' connection and transaction. Each parameter's name without '@' must be an existing column of
    ''' ProductType, otherwise the server rejects the statement and the error is wrapped below.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductType

        Try
            Dim aliClauses As New List(Of String)
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            For Each spParam As SqlParameter In aspParams
                ' This check runs inside Try, so its ApplicationException is caught by the generic
                ' handler and arrives wrapped as the InnerException of a second
                ' ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: a parameter named "@ProductType" produces the clause "[ProductType] =
                ' @ProductType", so the parameter name doubles as the column name and the value
                ' stays parameterized.
                aliClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters no WHERE is added and every row is returned. With
            ' "@ProductTypeID" and "@ProductType" the text becomes "... FROM [ProductType] WHERE
            ' [ProductTypeID] = @ProductTypeID AND [ProductType] = @ProductType".
            If aliClauses.Count > 0 Then strSQL &= " WHERE " & Join(aliClauses.ToArray(), " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The caller's SqlParameter objects themselves are attached here; a SqlParameter
                ' can belong to only one parameter collection at a time, so each call needs its
                ' own instances.
                scCommand.Parameters.AddRange(aspParams)

                Using adAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New clsRalbetoDsProductType

                    adAdapter.Fill(GetRecord, FieldNameProductType)
                End Using
            End Using
            Exit Function

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetRecord: Error retrieving data from table ""ProductType"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' Works like the parameter overload of GetRecord, except that parameters holding strings are
    ''' matched with LIKE, so the caller supplies any wildcards inside the value.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductType

        Try
            Dim aliClauses As New List(Of String)
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only values whose runtime type is String take the LIKE branch. Integers and
                ' DBNull.Value take "="; under SQL Server's default ANSI_NULLS setting a
                ' comparison with NULL is never true, so a DBNull filter returns no rows.
                If TypeOf spParam.Value Is String Then
                    ' Example: "@ProductType" with value "Pump%" gives "[ProductType] LIKE
                    ' @ProductType" and matches every product type beginning with "Pump"; a value
                    ' without wildcards matches only the whole text.
                    aliClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Example: "@ProductTypeID" with the Integer 3 gives "[ProductTypeID] =
                    ' @ProductTypeID".
                    aliClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aliClauses.Count > 0 Then strSQL &= " WHERE " & Join(aliClauses.ToArray(), " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using adAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecordLike = New clsRalbetoDsProductType

                    adAdapter.Fill(GetRecordLike, FieldNameProductType)
                End Using
            End Using
            Exit Function

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.GetRecord: Error retrieving data from table ""ProductType"": " & exError.Message, exError)

        End Try

    End Function

    ''' <summary>
    ''' Loads the whole ProductType table into the caller's DataSet. Rows are added to whatever that
    ''' table already holds; where the table has a primary key, matching rows are refreshed instead,
    ''' otherwise a second call without clearing doubles every row.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"

            ' This overload owns its connection, built from Connection.RalbetoConnectionString. The
            ' Using block disposes it even when Fill throws, so the explicit Close only runs on
            ' the success path.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    Using adAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        adAdapter.Fill(dsDataSet, FieldNameProductType)
                    End Using
                End Using
                scConnection.Close()
            End Using
            Exit Sub

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the whole table ordered as requested, on a connection of its own.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        Try
            ' Runs before any SQL is built or a connection opened; if it throws, the catch below
            ' wraps that exception like any query error.
            CheckOrderBy(strOrderBy)
            ' The text from OrderByTerm is pasted into the statement because ORDER BY column names
            ' cannot be passed as SQL parameters; only the WHERE values go through parameters.
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductType] FROM [ProductType] ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    Using adAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        adAdapter.Fill(dsDataSet, FieldNameProductType)
                    End Using
                End Using
                scConnection.Close()
            End Using
            Exit Sub

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Equality filter as in the parameter overload of GetRecord, but run on a connection this
    ''' method opens and closes, with no transaction, appending rows to the caller's DataSet.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim aliClauses As New List(Of String)
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aliClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' An empty ParamArray leaves the statement without a WHERE, which loads the whole
            ' table just as Fill(DataSet) does.
            If aliClauses.Count > 0 Then strSQL &= " WHERE " & Join(aliClauses.ToArray(), " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The parameters join this command's collection, so the caller must not reuse
                    ' the same SqlParameter objects in a later call.
                    scCommand.Parameters.AddRange(aspParams)

                    Using adAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        adAdapter.Fill(dsDataSet, FieldNameProductType)
                    End Using
                End Using
                scConnection.Close()
            End Using
            Exit Sub

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Combines the equality filter with ordering on a connection of its own; CheckOrderBy runs
    ''' first so a rejected order term fails before the filter text is built.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try
            CheckOrderBy(strOrderBy)
            Dim aliClauses As New List(Of String)
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aliClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aliClauses.Count > 0 Then strSQL &= " WHERE " & Join(aliClauses.ToArray(), " AND ")
            ' SQL requires ORDER BY after WHERE, so this append has to follow the optional WHERE
            ' above. Example: "... WHERE [ProductType] = @ProductType ORDER BY " followed by
            ' OrderByTerm's text.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using adAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        adAdapter.Fill(dsDataSet, FieldNameProductType)
                    End Using
                End Using
                scConnection.Close()
            End Using
            Exit Sub

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' LIKE-for-strings filter, as in GetRecordLike, run on a connection this method opens itself,
    ''' adding rows to the caller's DataSet.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim aliClauses As New List(Of String)
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values take LIKE, every other value type takes "=".
                If TypeOf spParam.Value Is String Then
                    aliClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the whole table is loaded.
            If aliClauses.Count > 0 Then strSQL &= " WHERE " & Join(aliClauses.ToArray(), " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using adAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        adAdapter.Fill(dsDataSet, FieldNameProductType)
                    End Using
                End Using
                scConnection.Close()
            End Using
            Exit Sub

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' LIKE-for-strings filter plus ordering on a connection of its own; the order term is checked
    ''' before anything else runs.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try
            CheckOrderBy(strOrderBy)
            Dim aliClauses As New List(Of String)
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values take LIKE, other values "=".
                If TypeOf spParam.Value Is String Then
                    aliClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aliClauses.Count > 0 Then strSQL &= " WHERE " & Join(aliClauses.ToArray(), " AND ")
            ' Appended after the optional WHERE, so the finished statement reads SELECT, FROM,
            ' WHERE, ORDER BY in the order SQL requires.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    Using adAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        adAdapter.Fill(dsDataSet, FieldNameProductType)
                    End Using
                End Using
                scConnection.Close()
            End Using
            Exit Sub

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the rows for one ProductTypeID into the caller's DataSet on a connection of its own;
    ''' an ID with no match adds nothing.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intProductTypeID As Integer)

        Try
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductType] FROM [ProductType] WHERE [ProductTypeID] = @ProductTypeID"

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)

                    Using adAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        adAdapter.Fill(dsDataSet, FieldNameProductType)
                    End Using
                End Using
                scConnection.Close()
            End Using
            Exit Sub

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' One-ID filter with ordering; the WHERE clause is fixed, so ORDER BY can be joined directly
    ''' onto the same literal.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intProductTypeID As Integer)

        Try
            CheckOrderBy(strOrderBy)
            ' Example: for ID 5 the server gets "... WHERE [ProductTypeID] = @ProductTypeID ORDER
            ' BY " plus OrderByTerm's text, with @ProductTypeID bound to 5.
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductType] FROM [ProductType] WHERE [ProductTypeID] = @ProductTypeID ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@ProductTypeID", intProductTypeID)

                    Using adAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        adAdapter.Fill(dsDataSet, FieldNameProductType)
                    End Using
                End Using
                scConnection.Close()
            End Using
            Exit Sub

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the whole table using the caller's connection without a transaction. If the connection
    ''' is closed, SqlDataAdapter.Fill opens it and closes it again; if it is open it stays open,
    ''' and this method never disposes it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        Try
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"

            ' No transaction is set on this command, so SqlClient refuses to run it on a
            ' connection that has a pending local transaction; the GetRecord family takes the
            ' transaction instead.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                Using adAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    adAdapter.Fill(dsDataSet, FieldNameProductType)
                End Using
            End Using
            Exit Sub

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Whole table, ordered, on the caller's connection; the order term is checked before the
    ''' command is built.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        Try
            CheckOrderBy(strOrderBy)
            ' As in the other Sort overloads, the order text is inserted literally because ORDER
            ' BY cannot take parameters for column names.
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductType] FROM [ProductType] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                Using adAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    adAdapter.Fill(dsDataSet, FieldNameProductType)
                End Using
            End Using
            Exit Sub

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Equality filter on the caller's connection, without a transaction; the connection's open or
    ''' closed state is left as the caller had it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim aliClauses As New List(Of String)
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aliClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters no WHERE is added and the whole table is loaded.
            If aliClauses.Count > 0 Then strSQL &= " WHERE " & Join(aliClauses.ToArray(), " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' Parameters join this command's collection, so each call needs fresh SqlParameter
                ' instances.
                scCommand.Parameters.AddRange(aspParams)

                Using adAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    adAdapter.Fill(dsDataSet, FieldNameProductType)
                End Using
            End Using
            Exit Sub

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' Equality filter plus ordering on the caller's connection; CheckOrderBy runs first, then the
    ''' WHERE and finally the ORDER BY are appended in the order SQL requires.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            CheckOrderBy(strOrderBy)
            Dim aliClauses As New List(Of String)
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aliClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aliClauses.Count > 0 Then strSQL &= " WHERE " & Join(aliClauses.ToArray(), " AND ")
            ' Added after the optional WHERE so the statement stays valid whether or not any
            ' parameters were given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using adAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    adAdapter.Fill(dsDataSet, FieldNameProductType)
                End Using
            End Using
            Exit Sub

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & exError.Message, exError)

        End Try

    End Sub

    ''' <summary>
    ''' LIKE-for-strings filter on the caller's connection, without a transaction, adding rows to
    ''' the caller's DataSet.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim aliClauses As New List(Of String)
            Dim strSQL As String = "SELECT [ProductTypeID], [ProductType] FROM [ProductType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values take LIKE and keep whatever wildcards the caller put in them; all
                ' other values take "=".
                If TypeOf spParam.Value Is String Then
                    aliClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' An empty ParamArray gives an unfiltered read of the whole table.
            If aliClauses.Count > 0 Then strSQL &= " WHERE " & Join(aliClauses.ToArray(), " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' These parameters are now owned by this command's collection, so passing the same
                ' objects again in another call is refused by SqlClient.
                scCommand.Parameters.AddRange(aspParams)

                Using adAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    adAdapter.Fill(dsDataSet, FieldNameProductType)
                End Using
            End Using
            Exit Sub

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbProductType.Fill: Error retrieving data from table ""ProductType"": " & exError.Message, exError)

        End Try

    End Sub

#End Region

#Region " Private Methods "

#End Region

End Class
