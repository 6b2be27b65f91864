Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports System.Reflection

Partial Friend NotInheritable Class clsDbPosBarcodeFormats


    ''' <summary>
    ''' Loads the single row whose ID is intID, sorted by strOrderBy, over a connection opened from
    ''' modGlobals.Connection.PcsConnectionString. The connection is opened here and closed when the
    ''' method returns, so this cannot take part in a caller's transaction. The sort expression is
    ''' checked before any connection is opened. An ID with no row adds nothing and raises no error.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal intID As Integer)
        ' The ThreadAbortException clause must stay ahead of the general Catch, because Catch
        ' clauses are tried in order. It rethrows the abort unchanged so it is never wrapped as an
        ' ApplicationException. Every other failure, including SQL errors and timeouts, comes out
        ' as one ApplicationException carrying the original as its inner exception.
        Try
            ' Validate sort expression.
            CheckPosBarcodeFormatsOrderBy(strOrderBy)

            ' Build SELECT query.
            Dim strSQL As String = _
             "SELECT [ID], " & _
                    "[PrefixMatch], " & _
                    "[DataFormat] " & _
               "FROM [PosBarcodeFormats]" & _
              " WHERE [ID] = @ID ORDER BY " & OrderByTerm(strOrderBy)

            ' Initialize connection.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open connection.
                scConnection.Open()

                ' Initialize command.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Set command timeout.
                    scCommand.CommandTimeout = 30

                    ' Add parameters.
                    scCommand.Parameters.AddWithValue("@ID", intID)

                    ' Fill data set.
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Rows are added to the "PosBarcodeFormats" table in dsDataSet, which is
                        ' created if it is missing. Filling the same data set again appends rows.
                        ' If that table has a primary key, rows with the same key are refreshed
                        ' instead of duplicated.
                        sdaAdapter.Fill(dsDataSet, "PosBarcodeFormats")
                    End Using
                End Using

                ' Close connection.
                scConnection.Close()
            End Using

        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Fill: Error retrieving data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try

    End Sub

    ' Fill() based on supplied connection.
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection)
        ' CommandTimeout is in seconds. A query running longer than 30 seconds raises a
        ' SqlException, which arrives wrapped by the Catch below.
        Try
            ' Build SELECT query.
            Const strSQL As String = _
             "SELECT [ID], " & _
                    "[PrefixMatch], " & _
                    "[DataFormat] " & _
               "FROM [PosBarcodeFormats]"

            ' Initialize command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout.
                scCommand.CommandTimeout = 30


                ' Fill data set.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' If scConnection is closed, SqlDataAdapter.Fill opens it and closes it again
                    ' afterwards; an open connection is left open. The command carries no
                    ' transaction. On a connection with a pending local transaction, execution
                    ' therefore fails, and the overloads that take stTransaction must be used
                    ' instead.
                    sdaAdapter.Fill(dsDataSet, "PosBarcodeFormats")
                End Using
            End Using

        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Fill: Error retrieving data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Loads every row sorted by strOrderBy over the caller's connection, with the same open and
    ''' close rule as Fill(dsDataSet, scConnection). The sort expression is checked before the
    ''' command is built.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
        Try
            ' Validate sort expression.
            CheckPosBarcodeFormatsOrderBy(strOrderBy)

            ' Build SELECT query.
            Dim strSQL As String = _
             "SELECT [ID], " & _
                    "[PrefixMatch], " & _
                    "[DataFormat] " & _
               "FROM [PosBarcodeFormats]" & _
               " ORDER BY " & OrderByTerm(strOrderBy)


            ' Initialize command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout.
                scCommand.CommandTimeout = 30


                ' Fill data set.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosBarcodeFormats")
                End Using
            End Using

        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Fill: Error retrieving data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try

    End Sub


    ' FillBy() based on supplied parameters and a connection
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Exact-match filter over the caller's connection. Each parameter becomes one "[column] =
        ' @name" condition, whatever its value type.
        Try
            ' Initialize parameters.
            Dim lstWhereFields As New List(Of String)()

            ' Build SELECT query.
            Dim strSQL As String = _
             "SELECT [ID], " & _
                    "[PrefixMatch], " & _
                    "[DataFormat] " & _
               "FROM [PosBarcodeFormats]"

            ' Add all parameters.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Validate parameter name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' An empty parameter name also fails here. The exception is raised before any
                    ' SQL is sent.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to field list.
                lstWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add filters.
            If (lstWhereFields.Count > 0) Then
                ' The column name is the parameter name with '@' trimmed from both ends. For
                ' example, "@PrefixMatch" becomes "[PrefixMatch] = @PrefixMatch", so each
                ' parameter name must equal a column name. Several parameters are joined with AND.
                ' With no parameters no WHERE is added, and every row is returned.
                strSQL &= " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
            End If

            ' Initialize command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout.
                scCommand.CommandTimeout = 30

                ' Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Fill data set.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Parameters.AddRange puts the caller's SqlParameter objects into this
                    ' command's collection. A SqlParameter can belong to only one collection at a
                    ' time, so pass new instances to each call instead of reusing ones already
                    ' added to another command.
                    sdaAdapter.Fill(dsDataSet, "PosBarcodeFormats")
                End Using

            End Using

        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Fill: Error retrieving data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try

    End Sub

    ' FillBy() based on supplied parameters and a connection
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Initialize parameters.
            Dim lstWhereFields As New List(Of String)()

            ' Build SELECT query.
            Dim strSQL As String = _
             "SELECT [ID], " & _
                    "[PrefixMatch], " & _
                    "[DataFormat] " & _
               "FROM [PosBarcodeFormats]"

            ' Add all parameters.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Validate parameter name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to field list.
                lstWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add filters.
            If (lstWhereFields.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
            End If

            ' Validate sort expression.
            CheckPosBarcodeFormatsOrderBy(strOrderBy)

            ' The sort check runs after the WHERE list is built. A bad parameter name is therefore
            ' reported before a bad sort expression, and both are raised before anything reaches
            ' the server. strOrderBy is spliced into the SQL text as written, because column names
            ' cannot be passed as SQL parameters.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)


            ' Initialize command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout.
                scCommand.CommandTimeout = 30

                ' Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Fill data set.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosBarcodeFormats")
                End Using

            End Using

        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Fill: Error retrieving data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try

    End Sub


    ' FillBy() based on supplied parameters and a connection
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Pattern-match variant. String values are compared with LIKE and all other values with
        ' '='. The result rows are in no guaranteed order.
        Try
            ' Initialize parameters.
            Dim lstWhereFields As New List(Of String)()

            ' Build SELECT query.
            Dim strSQL As String = _
             "SELECT [ID], " & _
                    "[PrefixMatch], " & _
                    "[DataFormat] " & _
               "FROM [PosBarcodeFormats]"

            ' Add all parameters.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Validate parameter name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to field list.
                If TypeOf spParam.Value Is String Then
                    ' Only values whose runtime type is String use LIKE, so '%' and '_' inside the
                    ' value act as wildcards. For example, Value "A%" on "@PrefixMatch" gives
                    ' "[PrefixMatch] LIKE @PrefixMatch", which returns every row whose PrefixMatch
                    ' starts with "A". A string without wildcards behaves like equality.
                    lstWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Every non-string value, including DBNull.Value, gets '='. Under ANSI null
                    ' handling, '= DBNull' matches no row. A Value of Nothing is not sent at all,
                    ' so SQL Server reports the parameter as not supplied.
                    lstWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add filters.
            If (lstWhereFields.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
            End If

            ' Initialize command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout.
                scCommand.CommandTimeout = 30

                ' Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Fill data set.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosBarcodeFormats")
                End Using

            End Using

        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Fill: Error retrieving data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try

    End Sub


    ' FillBy() based on supplied parameters and a connection
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Initialize parameters.
            Dim lstWhereFields As New List(Of String)()

            ' Build SELECT query.
            Dim strSQL As String = _
             "SELECT [ID], " & _
                    "[PrefixMatch], " & _
                    "[DataFormat] " & _
               "FROM [PosBarcodeFormats]"

            ' Add all parameters.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Validate parameter name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to field list.
                If TypeOf spParam.Value Is String Then
                    ' Same LIKE or '=' rule as FillLike: only String values are matched as
                    ' patterns.
                    lstWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add filters.
            If (lstWhereFields.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
            End If

            ' Validate sort expression.
            CheckPosBarcodeFormatsOrderBy(strOrderBy)

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)


            ' Initialize command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout.
                scCommand.CommandTimeout = 30

                ' Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Fill data set.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosBarcodeFormats")
                End Using

            End Using

        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Fill: Error retrieving data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try

    End Sub


    ''' <summary>
    ''' Fill() based on supplied ID and a connection.
    ''' </summary>
    ''' <param name="dsDataSet">Data set receiving the data. </param>
    ''' <param name="scConnection">Valid Microsoft SQL server connection. </param>
    ''' <param name="intID">Search parameter"."ID"."</param>
    ''' <remarks>
    '''  Uses supplied connection to allow participation in existing trans-action.
    '''  Requires caller to open and close connection.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal intID As Integer)
        ' Although the remarks say the caller must open the connection, SqlDataAdapter.Fill opens
        ' a closed connection here and closes it again afterwards.
        Try
            ' Build SELECT query.
            Const strSQL As String = _
             "SELECT [ID], " & _
                    "[PrefixMatch], " & _
                    "[DataFormat] " & _
               "FROM [PosBarcodeFormats]" & _
              " WHERE [ID] = @ID"

            ' Initialize command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout.
                scCommand.CommandTimeout = 30

                ' Add parameters.
                scCommand.Parameters.AddWithValue("@ID", intID)

                ' Fill data set.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosBarcodeFormats")
                End Using
            End Using

        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Fill: Error retrieving data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the single row for intID, sorted by strOrderBy, over the caller's connection without a
    ''' transaction. The sort expression is checked before the command is built.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intID As Integer)
        Try
            ' Validate sort expression.
            CheckPosBarcodeFormatsOrderBy(strOrderBy)

            ' Build SELECT query.
            Dim strSQL As String = _
             "SELECT [ID], " & _
                    "[PrefixMatch], " & _
                    "[DataFormat] " & _
               "FROM [PosBarcodeFormats]" & _
              " WHERE [ID] = @ID ORDER BY " & OrderByTerm(strOrderBy)


            ' Initialize command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout.
                scCommand.CommandTimeout = 30

                ' Add parameters.
                scCommand.Parameters.AddWithValue("@ID", intID)

                ' Fill data set.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosBarcodeFormats")
                End Using
            End Using

        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Fill: Error retrieving data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try

    End Sub

    ' Fill() based on supplied connection and transaction.
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        ' stTransaction must belong to scConnection and must not have been committed or rolled
        ' back. Otherwise the command throws when it runs, and the error arrives wrapped. The
        ' connection must already be open, because a transaction only exists on an open
        ' connection. A stTransaction of Nothing behaves like the overloads without a transaction.
        Try
            ' Build SELECT query.
            Const strSQL As String = _
             "SELECT [ID], " & _
                    "[PrefixMatch], " & _
                    "[DataFormat] " & _
               "FROM [PosBarcodeFormats]"

            ' Initialize command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout.
                scCommand.CommandTimeout = 30


                ' Fill data set.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosBarcodeFormats")
                End Using
            End Using

        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Fill: Error retrieving data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Loads every row sorted by strOrderBy inside stTransaction. The same transaction rules apply
    ''' as for Fill(dsDataSet, scConnection, stTransaction).
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            ' Validate sort expression.
            CheckPosBarcodeFormatsOrderBy(strOrderBy)

            ' Build SELECT query.
            Dim strSQL As String = _
             "SELECT [ID], " & _
                    "[PrefixMatch], " & _
                    "[DataFormat] " & _
               "FROM [PosBarcodeFormats]" & _
               " ORDER BY " & OrderByTerm(strOrderBy)

            ' Initialize command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout.
                scCommand.CommandTimeout = 30


                ' Fill data set.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosBarcodeFormats")
                End Using
            End Using

        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Fill: Error retrieving data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try

    End Sub

    'Fill() based on supplied parameters and a connection.
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Initialize parameters.
            Dim lstWhereFields As New List(Of String)()

            ' Build SELECT query.
            Dim strSQL As String = _
             "SELECT [ID], " & _
                    "[PrefixMatch], " & _
                    "[DataFormat] " & _
               "FROM [PosBarcodeFormats]"

            ' Add all parameters.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Validate parameter name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to field list.
                lstWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add filters.
            If (lstWhereFields.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
            End If

            ' Initialize command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout.
                scCommand.CommandTimeout = 30

                ' Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Fill data set.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosBarcodeFormats")
                End Using

            End Using

        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Fill: Error retrieving data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Exact-match filter with sorting inside stTransaction. Each parameter name must equal a
    ''' column name, and with no parameters every row is returned.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            ' Initialize parameters.
            Dim lstWhereFields As New List(Of String)()

            ' Build SELECT query.
            Dim strSQL As String = _
             "SELECT [ID], " & _
                    "[PrefixMatch], " & _
                    "[DataFormat] " & _
               "FROM [PosBarcodeFormats]"

            ' Add all parameters.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Validate parameter name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to field list.
                lstWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add filters.
            If (lstWhereFields.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
            End If

            ' Validate sort expression.
            CheckPosBarcodeFormatsOrderBy(strOrderBy)

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)


            ' Initialize command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout.
                scCommand.CommandTimeout = 30

                ' Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Fill data set.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosBarcodeFormats")
                End Using

            End Using

        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Fill: Error retrieving data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try

    End Sub


    ' FillBy() based on supplied parameters and a connection & transaction.
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Pattern-match variant inside stTransaction. String values use LIKE and other values use
        ' '='. With no parameters every row is returned.
        Try
            ' Initialize parameters.
            Dim lstWhereFields As New List(Of String)()

            ' Build SELECT query.
            Dim strSQL As String = _
             "SELECT [ID], " & _
                    "[PrefixMatch], " & _
                    "[DataFormat] " & _
               "FROM [PosBarcodeFormats]"

            ' Add all parameters.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Validate parameter name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to field list.
                If TypeOf spParam.Value Is String Then
                    lstWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add filters.
            If (lstWhereFields.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
            End If

            ' Initialize command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout.
                scCommand.CommandTimeout = 30

                ' Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Fill data set.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosBarcodeFormats")
                End Using

            End Using

        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Fill: Error retrieving data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try

    End Sub


    ' FillBy() based on supplied parameters and a connection & transaction.
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Pattern-match variant with sorting inside stTransaction. Parameter names are checked
        ' first, then the sort expression.
        Try
            ' Initialize parameters.
            Dim lstWhereFields As New List(Of String)()

            ' Build SELECT query.
            Dim strSQL As String = _
             "SELECT [ID], " & _
                    "[PrefixMatch], " & _
                    "[DataFormat] " & _
               "FROM [PosBarcodeFormats]"

            ' Add all parameters.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Validate parameter name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to field list.
                If TypeOf spParam.Value Is String Then
                    lstWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add filters.
            If (lstWhereFields.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
            End If

            ' Validate sort expression.
            CheckPosBarcodeFormatsOrderBy(strOrderBy)

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Initialize command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout.
                scCommand.CommandTimeout = 30

                ' Add parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Fill data set.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosBarcodeFormats")
                End Using

            End Using

        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Fill: Error retrieving data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try

    End Sub


    ''' <summary>
    ''' Fill() based on supplied ID, connection and transaction.
    ''' </summary>
    ''' <param name="dsDataSet">Data set receiving the data. </param>
    ''' <param name="scConnection">Valid Microsoft SQL server connection. </param>
    ''' <param name="intID">Search parameter"."ID"."</param>
    ''' <remarks>
    '''  Uses supplied connection and transaction to allow participation in existing trans-action.
    '''  Requires caller to open and close connection and to commit and close the transaction.</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intID As Integer)
        ' With a non-Nothing stTransaction, scConnection must already be open. Rows read inside
        ' the transaction include its uncommitted changes.
        Try
            ' Build SELECT query.
            Const strSQL As String = _
             "SELECT [ID], " & _
                    "[PrefixMatch], " & _
                    "[DataFormat] " & _
               "FROM [PosBarcodeFormats]" & _
              " WHERE [ID] = @ID"

            ' Initialize command.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout.
                scCommand.CommandTimeout = 30

                ' Add parameters.
                scCommand.Parameters.AddWithValue("@ID", intID)

                ' Fill data set.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "PosBarcodeFormats")
                End Using
            End Using

        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Fill: Error retrieving data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the row whose ID is intID over its own connection, so the delete commits on its own.
    ''' An ID with no row deletes nothing and raises no error, because the affected-row count from
    ''' ExecuteNonQuery is not read.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intID As Integer)
        Try
            ' Build DELETE query.
            Const strSQL As String = _
             "DELETE FROM [PosBarcodeFormats]" & _
              " WHERE [ID] = @ID"

            ' Initialize connection.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open connection.
                scConnection.Open()

                ' Initialize command.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Set command timeout.
                    scCommand.CommandTimeout = 30

                    ' Add parameters.
                    scCommand.Parameters.AddWithValue("@ID", intID)

                    ' Execute query.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close connection.
                scConnection.Close()
            End Using
        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Delete: Error deleting data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try
    End Sub

    ' DeleteBy() for all fields.
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' With no parameters no WHERE is added, and the statement deletes every row in
        ' PosBarcodeFormats. Filters here always use '=', never LIKE, whatever the value type.
        ' This method opens its own connection, so the delete commits on its own and cannot be
        ' rolled back by a caller's transaction.
        Try
            ' Initialize parameters.
            Dim lstWhereFields As New List(Of String)()

            ' Build DELETE query.
            Dim strSQL As String = _
             "DELETE FROM [PosBarcodeFormats]"

            ' Initialize connection.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open connection.
                scConnection.Open()

                ' Add all parameters.
                For Each spParam As SqlClient.SqlParameter In aspParams
                    ' Validate parameter name.
                    If Not spParam.ParameterName.StartsWith("@") Then
                        ' This throws after the connection has been opened. The enclosing Using
                        ' still disposes the connection, and no DELETE is sent.
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' Add to field list.
                    lstWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next

                ' Add filters.
                If (lstWhereFields.Count > 0) Then
                    strSQL &= " WHERE " & Join(lstWhereFields.ToArray(), " AND ")
                End If

                ' Initialize command.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Set command timeout.
                    scCommand.CommandTimeout = 30

                    ' Add parameters.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Execute query.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close connection.
                scConnection.Close()
            End Using

        Catch saExc As Threading.ThreadAbortException
            ' May be safely ignored (form unload in progress). 
            Throw

        Catch exc As Exception
            ' Pass on exception.
            Throw New ApplicationException("clsDbPosBarcodeFormats.Delete: Error deleting data from table ""PosBarcodeFormats"": " & exc.Message, exc)
        End Try
    End Sub

    ' Rejects sort expressions holding anything but column names, brackets, commas and sort keywords.
    Private Shared Sub CheckPosBarcodeFormatsOrderBy(ByVal strOrderBy As String)
        ' A sort expression of Nothing is treated as empty and passes this check.
        For Each chrChar As Char In If(strOrderBy, String.Empty)
            ' Allowed characters are letters and digits (any Unicode letter or digit, not only
            ' ASCII), whitespace, square brackets, comma, underscore and period. For example,
            ' "[PrefixMatch] DESC, [ID]" passes, but any quote, semicolon, hyphen, parenthesis or
            ' operator is rejected. Column names are not matched against the table, so an unknown
            ' column fails only when the command runs.
            If Not (Char.IsLetterOrDigit(chrChar) OrElse Char.IsWhiteSpace(chrChar) OrElse "[],_.".IndexOf(chrChar) >= 0) Then
                ' This is thrown inside each caller's Try block. The caller's general Catch
                ' therefore wraps it again with the "Error retrieving data" prefix, and the
                ' original text survives as the inner exception.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next
        ' The expression must also be a comma-separated list of column names, each optionally
        ' followed by ASC or DESC, so no further word can follow a name.
        If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, String.Empty), SortListOrBlankPattern) Then
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
    End Sub

End Class
