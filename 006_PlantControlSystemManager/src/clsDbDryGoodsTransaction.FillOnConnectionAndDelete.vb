' Reads rows of the DryGoodsTransaction table into a caller's DataSet and deletes rows by key.
' Every Fill variant runs the same eight-column SELECT. It can narrow the rows by an ID, by
' caller-supplied SqlParameter objects whose names double as column names, or by LIKE matching on
' string values. Sorted variants pass the sort string through CheckOrderByClause first and then
' append the text OrderByTerm builds from it. Overloads taking a SqlTransaction enlist the command
' in it; the others run on the bare connection, and all load into a DataSet table named
' DryGoodsTransaction. Each Fill and Delete method rethrows any failure other than a thread abort
' as an ApplicationException wrapping the original.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDryGoodsTransaction

#Region "Fill Methods"

    ''' <summary>
    ''' Loads every row, unfiltered and unordered. SqlDataAdapter.Fill opens scConnection if it is
    ''' closed and closes it again afterwards, but leaves an already open connection open, so
    ''' callers may pass it either way.
    ''' </summary>
    Friend Shared Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection)

        Try
            Dim strSql As String = _
                "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            Using scCommand As New SqlCommand(strSql, scConnection)

                ' Thirty seconds; a query that runs longer raises a timeout SqlException, which
                ' the generic catch below wraps like any other error.
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Rows go into the DataSet table named DryGoodsTransaction, which is created
                    ' on first use. Calling again on the same DataSet appends the rows once more
                    ' unless that table has a primary key, in which case rows with matching keys
                    ' are refreshed instead.
                    sdaAdapter.Fill(dsDataSet, "DryGoodsTransaction")

                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort stays a thread abort rather than being wrapped
            ' by the catch that follows.
            Throw
        Catch Ex As Exception
            ' Keeps the original exception as InnerException and repeats its message after the
            ' table name, so the server's error text survives the wrapping.
            Throw New System.ApplicationException( _
                "clsDbDryGoodsTransaction.Fill: Error retrieving data from table " & _
                """DryGoodsTransaction"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same query as the plain Fill with an ORDER BY added. The sort string is vetted before any
    ''' SQL is built.
    ''' </summary>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection)

        Try
            ' Nothing or an empty string passes without a check. A rejected string throws inside
            ' this Try, so the caller receives it wrapped, with a message ending in "Invalid sort
            ' order.".
            CheckOrderByClause(strOrderBy)

            ' The ORDER BY text is whatever OrderByTerm returns for strOrderBy, not strOrderBy
            ' itself.
            Dim strSql As String = _
                "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    sdaAdapter.Fill(dsDataSet, "DryGoodsTransaction")

                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                "clsDbDryGoodsTransaction.Fill: Error retrieving data from table " & _
                """DryGoodsTransaction"": " & Ex.Message, Ex)
        End Try
    End Sub

    Friend Shared Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String = _
                "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            Dim strWhere As New System.Collections.Generic.List(Of String)

            For Each Param As SqlParameter In aspParams

                ' The name serves both as placeholder and, stripped, as column name, so one
                ' without a leading '@' is rejected before anything reaches the server.
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If

                ' Trim removes every leading and trailing '@', so "@fldOperatorCode" becomes
                ' [fldOperatorCode]. The bracketed name must be a real column of the table, or the
                ' server rejects the query.
                strWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & Param.ParameterName)
            Next

            ' With no parameters the list stays empty and no WHERE is added, so all rows are
            ' returned. Two parameters give WHERE [a] = @a AND [b] = @b.
            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                ' The same parameter objects supply the values for the placeholders written above.
                ' AddRange refuses an SqlParameter object that already belongs to another
                ' command's collection, so each call needs fresh parameter objects.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Filtered rows are added to the same DryGoodsTransaction table as every other
                    ' overload uses, next to any rows already loaded.
                    sdaAdapter.Fill(dsDataSet, "DryGoodsTransaction")

                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                "clsDbDryGoodsTransaction.Fill: Error retrieving data from table " & _
                """DryGoodsTransaction"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Parameter filter plus ordering. The WHERE text is assembled first so that ORDER BY ends up
    ''' after it, as SQL requires.
    ''' </summary>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String = _
                "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            Dim strWhere As New System.Collections.Generic.List(Of String)

            For Each Param As SqlParameter In aspParams

                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If

                strWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & Param.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' The check runs after the WHERE text is built but before any command is created, so a
            ' bad sort string still fails without touching the database.
            CheckOrderByClause(strOrderBy)

            ' A leading space keeps ORDER BY separate from the last WHERE condition or from the
            ' table name when no parameters were given.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    sdaAdapter.Fill(dsDataSet, "DryGoodsTransaction")

                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                "clsDbDryGoodsTransaction.Fill: Error retrieving data from table " & _
                """DryGoodsTransaction"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Like the parameter Fill, except that string values are compared with LIKE, so the caller can
    ''' put wildcards into the value itself.
    ''' </summary>
    Friend Shared Sub FillLike( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String = _
                "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            Dim strWhere As New System.Collections.Generic.List(Of String)

            For Each Param As SqlParameter In aspParams

                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If

                ' The choice rests on the runtime type of Value. A value of "AB%" for
                ' @fldDryGoodCode gives [fldDryGoodCode] LIKE @fldDryGoodCode and matches codes
                ' starting with AB. An Int32, a DateTime or DBNull.Value is not a String and falls
                ' through to "=". Characters such as %, _ and [ inside a string value act as LIKE
                ' wildcards.
                If TypeOf Param.Value Is String Then
                    strWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & Param.ParameterName)
                Else
                    strWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & Param.ParameterName)
                End If
            Next

            ' Conditions of both kinds can mix in one query, e.g. WHERE [fldDryGoodCode] LIKE
            ' @fldDryGoodCode AND [fldDryGoodTransactionInOut] = @fldDryGoodTransactionInOut.
            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    sdaAdapter.Fill(dsDataSet, "DryGoodsTransaction")

                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                "clsDbDryGoodsTransaction.Fill: Error retrieving data from table " & _
                """DryGoodsTransaction"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Pattern filter plus ordering: WHERE is built with the LIKE/equality rule above, then the
    ''' sort string is checked and appended.
    ''' </summary>
    Friend Shared Sub FillLikeSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String = _
                "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            Dim strWhere As New System.Collections.Generic.List(Of String)

            For Each Param As SqlParameter In aspParams

                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If

                ' Same type test as FillLike: only String values switch the comparison to LIKE.
                If TypeOf Param.Value Is String Then
                    strWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & Param.ParameterName)
                Else
                    strWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & Param.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Runs after the filter text is built; a rejection is wrapped by the catch below like
            ' every other error.
            CheckOrderByClause(strOrderBy)

            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    sdaAdapter.Fill(dsDataSet, "DryGoodsTransaction")

                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                "clsDbDryGoodsTransaction.Fill: Error retrieving data from table " & _
                """DryGoodsTransaction"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the rows whose key equals lngfldDryGoodTransactionID; an ID that matches nothing
    ''' leaves the DataSet table without new rows but raises no error.
    ''' </summary>
    Friend Shared Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldDryGoodTransactionID As Int64)

        Try
            Dim strSql As String = _
                "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                ' AddWithValue infers BigInt from the Int64 argument. The name must match the
                ' placeholder in the fixed WHERE clause above.
                scCommand.Parameters.AddWithValue( _
                    "@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    sdaAdapter.Fill(dsDataSet, "DryGoodsTransaction")

                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                "clsDbDryGoodsTransaction.Fill: Error retrieving data from table " & _
                """DryGoodsTransaction"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' ID lookup with ordering. The sort string is checked before the SQL text is assembled.
    ''' </summary>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldDryGoodTransactionID As Int64)

        Try
            CheckOrderByClause(strOrderBy)

            ' Here ORDER BY follows the fixed WHERE clause directly, so the placeholder name must
            ' stay identical to the one added below.
            Dim strSql As String = _
                "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue( _
                    "@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    sdaAdapter.Fill(dsDataSet, "DryGoodsTransaction")

                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                "clsDbDryGoodsTransaction.Fill: Error retrieving data from table " & _
                """DryGoodsTransaction"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the plain Fill, but the command is enlisted in stTransaction, which must belong to
    ''' scConnection. SqlCommand will not execute on a connection that has a pending local
    ''' transaction unless the command carries that transaction, so callers inside a transaction use
    ''' these overloads.
    ''' </summary>
    Friend Shared Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction)

        Try
            Dim strSql As String = _
                "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            ' Passing the transaction to the constructor sets it before execution, so the read
            ' sees uncommitted changes made earlier in the same transaction.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    sdaAdapter.Fill(dsDataSet, "DryGoodsTransaction")

                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                "clsDbDryGoodsTransaction.Fill: Error retrieving data from table " & _
                """DryGoodsTransaction"": " & Ex.Message, Ex)
        End Try
    End Sub

    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction)

        Try
            ' Validation happens before the command joins the transaction, so a bad sort string
            ' fails without any statement running inside it.
            CheckOrderByClause(strOrderBy)

            Dim strSql As String = _
                "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    sdaAdapter.Fill(dsDataSet, "DryGoodsTransaction")

                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                "clsDbDryGoodsTransaction.Fill: Error retrieving data from table " & _
                """DryGoodsTransaction"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the parameter filter: equality on every parameter, each name minus its
    ''' '@' serving as the column name.
    ''' </summary>
    Friend Shared Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String = _
                "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            Dim strWhere As New System.Collections.Generic.List(Of String)

            For Each Param As SqlParameter In aspParams

                ' The same leading-'@' rule as the non-transactional overload applies; the
                ' exception is wrapped by the catch below before the caller sees it.
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If

                strWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & Param.ParameterName)
            Next

            ' An empty parameter list reads the whole table inside the transaction.
            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' Values bind here, after the SQL text is complete; the placeholders and parameter
                ' names are the same strings.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    sdaAdapter.Fill(dsDataSet, "DryGoodsTransaction")

                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                "clsDbDryGoodsTransaction.Fill: Error retrieving data from table " & _
                """DryGoodsTransaction"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the filtered, ordered read; WHERE precedes ORDER BY in the built text.
    ''' </summary>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String = _
                "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            Dim strWhere As New System.Collections.Generic.List(Of String)

            For Each Param As SqlParameter In aspParams

                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If

                strWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & Param.ParameterName)
            Next

            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Empty or Nothing skips validation and goes straight to OrderByTerm.
            CheckOrderByClause(strOrderBy)

            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    sdaAdapter.Fill(dsDataSet, "DryGoodsTransaction")

                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                "clsDbDryGoodsTransaction.Fill: Error retrieving data from table " & _
                """DryGoodsTransaction"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of FillLike: String values use LIKE, all other values use "=".
    ''' </summary>
    Friend Shared Sub FillLike( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String = _
                "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            Dim strWhere As New System.Collections.Generic.List(Of String)

            For Each Param As SqlParameter In aspParams

                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If

                ' Type test on Value decides per parameter, so one call can mix pattern and exact
                ' conditions.
                If TypeOf Param.Value Is String Then
                    strWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & Param.ParameterName)
                Else
                    strWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & Param.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    sdaAdapter.Fill(dsDataSet, "DryGoodsTransaction")

                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                "clsDbDryGoodsTransaction.Fill: Error retrieving data from table " & _
                """DryGoodsTransaction"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of FillLikeSort, combining the LIKE/equality filter with an ordering.
    ''' </summary>
    Friend Shared Sub FillLikeSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String = _
                "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction]"

            Dim strWhere As New System.Collections.Generic.List(Of String)

            For Each Param As SqlParameter In aspParams

                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If

                If TypeOf Param.Value Is String Then
                    strWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & Param.ParameterName)
                Else
                    strWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & Param.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then
                strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Checked after the filter text is built and before the command is created.
            CheckOrderByClause(strOrderBy)

            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    sdaAdapter.Fill(dsDataSet, "DryGoodsTransaction")

                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                "clsDbDryGoodsTransaction.Fill: Error retrieving data from table " & _
                """DryGoodsTransaction"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional ID lookup; the read runs inside stTransaction on scConnection.
    ''' </summary>
    Friend Shared Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldDryGoodTransactionID As Int64)

        Try
            Dim strSql As String = _
                "SELECT [fldDryGoodTransactionID], [fldDryGoodCode], [fldOperatorCode], [fldDryGoodTransactionDateTime], [fldDryGoodTransactionQty], [fldDryGoodTransactionWeight], [fldDryGoodTransactionInOut], [fldDryGoodsTransactionOrderNo] FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' Same BigInt parameter as the non-transactional ID lookup, bound to the fixed
                ' placeholder.
                scCommand.Parameters.AddWithValue( _
                    "@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    sdaAdapter.Fill(dsDataSet, "DryGoodsTransaction")

                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException( _
                "clsDbDryGoodsTransaction.Fill: Error retrieving data from table " & _
                """DryGoodsTransaction"": " & Ex.Message, Ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Deletes the rows with the given ID on a connection of its own, opened from
    ''' modGlobals.Connection.PcsConnectionString. It therefore runs outside any SqlTransaction the
    ''' caller holds on another connection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldDryGoodTransactionID As Int64)

        Try

            Dim strSql As String = _
                "DELETE FROM [DryGoodsTransaction] WHERE [fldDryGoodTransactionID] = @fldDryGoodTransactionID"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Unlike the Fill methods, which rely on a caller's connection, this method opens
                ' and owns its connection for the single statement.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddWithValue( _
                        "@fldDryGoodTransactionID", lngfldDryGoodTransactionID)

                    ' The affected-row count is discarded, so an ID that matches nothing completes
                    ' without error.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Disposing at the end of the Using block also closes the connection, which covers
                ' the exception path where this line is skipped.
                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Wrapped with "Delete" in the message so failures here are distinguishable from read
            ' failures.
            Throw New System.ApplicationException( _
                "clsDbDryGoodsTransaction.Delete: Error deleting data from table " & _
                """DryGoodsTransaction"": " & Ex.Message, Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Vets a sort string before it reaches OrderByTerm. Nothing or an empty string returns at
    ''' once. Any other string must satisfy Regex.IsMatch against SortListOrBlankPattern, or an
    ''' ApplicationException is thrown, which each calling Fill method then wraps in its own
    ''' ApplicationException.
    ''' </summary>
    Private Shared Sub CheckOrderByClause(ByVal strOrderBy As String)

        ' Lets callers pass no ordering at all without the pattern being consulted.
        If String.IsNullOrEmpty(strOrderBy) Then Return

        ' A string the pattern does not match stops the query before any SQL is built or sent.
        If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            Throw New System.ApplicationException("Invalid sort order.")
        End If

    End Sub

End Class
