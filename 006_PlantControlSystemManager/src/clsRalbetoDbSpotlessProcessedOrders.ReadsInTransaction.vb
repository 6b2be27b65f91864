Partial Friend Class clsRalbetoDbSpotlessProcessedOrders

#Region " Public Methods "

    ''' <summary>
    ''' Return clsRalbetoDrSpotlessProcessedOrders.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="stTransaction">SqlTransaction.</param>
    ''' <param name="guidSpotlessOrderID">SpotlessOrderID.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidSpotlessOrderID As System.Guid) As clsRalbetoDrSpotlessProcessedOrders
        Dim drRow As clsRalbetoDrSpotlessProcessedOrders
        drRow = Nothing

        Try
            Dim strSql As String
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders] WHERE [SpotlessOrderID] = @SpotlessOrderID"
            ' The command is created with both the connection and the transaction, so the read
            ' runs inside the caller's transaction and sees its uncommitted changes.
            Using sqlCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Allows fifteen seconds. A slower query raises a SqlException, which the general
                ' Catch below wraps like any other failure.
                sqlCmd.CommandTimeout = 15
                ' The Guid is sent as a bound parameter, never as SQL text. AddWithValue infers
                ' the parameter type from the Guid value.
                sqlCmd.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
                Using adaSpotlessProcessedOrders As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCmd)
                    Using dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                        ' Fill adds one row per matching record to the typed table. For a key with
                        ' no match the table stays empty, the test below fails, and drRow stays
                        ' Nothing.
                        adaSpotlessProcessedOrders.Fill(dtSpotlessProcessedOrders)
                        If dtSpotlessProcessedOrders.Rows.Count > 0 Then
                            ' The returned row still belongs to the table built here. The cast
                            ' requires the typed table to create clsRalbetoDrSpotlessProcessedOrders
                            ' rows.
                            drRow = CType(dtSpotlessProcessedOrders.Rows(0), clsRalbetoDrSpotlessProcessedOrders)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is re-thrown unchanged so that it is not turned into the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' Any other failure, such as a timeout, a closed connection or a transaction mismatch,
            ' is wrapped with the method and table named in the text. The original exception is
            ' kept as InnerException.
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        ' Returns either the first filled row or Nothing. It never returns an empty row object.
        Return drRow
    End Function

#Region " GetDataTable "

#Region " GetDataTable( scConnection, stTransaction ) "

    ''' <summary>
    '''	Return a populated clsRalbetoDtSpotlessProcessedOrders.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="stTransaction">SqlTransaction.</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtSpotlessProcessedOrders
        ' Assigned only just before Fill. Every path that skips the assignment ends in a throw, so
        ' the Return below never sees it unset.
        Dim dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        Try
            ' No WHERE and no ORDER BY: every row of the table is loaded into memory, in whatever
            ' order the server returns them.
            Dim strSql As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders]"
            Using sqlCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 15
                Using adaSpotlessProcessedOrders As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCmd)
                    ' A new typed table is made on each call, so callers never share rows between
                    ' calls.
                    dtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                    ' Fill adds one row per record. An empty source table gives an empty typed
                    ' table, not Nothing.
                    adaSpotlessProcessedOrders.Fill(dtSpotlessProcessedOrders)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        ' The caller takes ownership of the table, including disposing of it.
        Return dtSpotlessProcessedOrders
    End Function

    ''' <summary>
    '''	Return a populated clsRalbetoDtSpotlessProcessedOrders.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order.</param>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="stTransaction">SqlTransaction.</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtSpotlessProcessedOrders
        ' Same full-table read as GetDataTable, but the rows are ordered by the caller's sort
        ' text.
        Dim dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        Try
            ' The pattern admits only column names, each with an optional ASC or DESC. So
            ' "[Created] DESC, [OrderID]" passes, while text holding a semicolon, quote, hyphen or
            ' parenthesis is refused before it is placed after ORDER BY. The ArgumentException
            ' thrown here is caught below and reaches the caller wrapped in an
            ' ApplicationException.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New System.ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            ' The text after ORDER BY comes from OrderByTerm. By this point strOrderBy is either
            ' Nothing, which skips the pattern check above, or text that matched
            ' SortListOrBlankPattern.
            Dim strSql As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders] ORDER BY " & OrderByTerm(strOrderBy)
            Using sqlCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Uses the same fifteen-second limit as the other readers in this class.
                sqlCmd.CommandTimeout = 15
                Using adaSpotlessProcessedOrders As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCmd)
                    dtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                    ' The rows arrive in the requested order, and the typed table keeps them in
                    ' that order.
                    adaSpotlessProcessedOrders.Fill(dtSpotlessProcessedOrders)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The ArgumentException for a bad sort order is also wrapped here, so the caller sees
            ' its message inside the ApplicationException text.
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return dtSpotlessProcessedOrders
    End Function

#End Region 'GetDataTable( scConnection, stTransaction )

#Region " GetDataTable( scConnection, stTransaction, aspParams() )"

    ''' <summary>
    '''	Return a populated clsRalbetoDtSpotlessProcessedOrders.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="stTransaction">SqlTransaction.</param>
    ''' <param name="aspParams">SqlParameter().</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtSpotlessProcessedOrders
        ' Builds an equality filter from the parameters themselves: each parameter name, minus its
        ' '@', is taken as the name of the column to match.
        Dim dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        Try
            ' Holds one predicate per parameter. They are joined with AND, so a row must satisfy
            ' every parameter to be returned.
            Dim alNames As New List(Of String)
            Dim strSql As String
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders]"
            ' When no parameters are passed, the ParamArray is an empty array, the loop does
            ' nothing, and the query stays unfiltered.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The '@' is required because each name is used twice: stripped of '@' as the
                ' bracketed column name, and whole as the placeholder that AddRange later binds.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Thrown inside the Try, so the caller receives it wrapped in a second
                    ' ApplicationException by the general Catch.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, @OrderID becomes "[OrderID] = @OrderID". Trim removes '@' from both
                ' ends of the name, not only the start.
                alNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If (alNames.Count > 0) Then
                ' With @OrderID and @PayloadID this appends " WHERE [OrderID] = @OrderID AND
                ' [PayloadID] = @PayloadID". The predicates keep the order in which the parameters
                ' were passed.
                strSql &= " WHERE " & Join(alNames.ToArray(), " AND ")
            End If
            Using sqlCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached to this command. Their names
                ' match the placeholders written above, because those placeholders were built from
                ' the same names.
                sqlCmd.Parameters.AddRange(aspParams)
                Using adaSpotlessProcessedOrders As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCmd)
                    dtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                    ' Only rows that match every parameter value are added to the new typed table.
                    adaSpotlessProcessedOrders.Fill(dtSpotlessProcessedOrders)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return dtSpotlessProcessedOrders
    End Function

    ''' <summary>
    '''	Return a populated clsRalbetoDtSpotlessProcessedOrders.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order.</param>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="stTransaction">SqlTransaction.</param>
    ''' <param name="aspParams">SqlParameter().</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtSpotlessProcessedOrders
        ' Combines the equality filter built from parameter names with a caller-chosen ORDER BY.
        Dim dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        Try
            Dim alNames As New List(Of String)
            Dim strSql As String
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders]"
            ' Checks each name and builds its predicate exactly as the unsorted overload does, so
            ' both produce the same WHERE clause.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If (alNames.Count > 0) Then
                strSql &= " WHERE " & Join(alNames.ToArray(), " AND ")
            End If
            ' This check runs after the WHERE clause is built, so a bad parameter name is reported
            ' before a bad sort order. Both checks happen before any database call.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New System.ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            ' ORDER BY is appended after any WHERE clause, which is the order SQL requires. It is
            ' appended whether or not there were parameters.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using sqlCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 15
                ' The parameters are bound only after the full SQL text, including the ORDER BY,
                ' has been fixed.
                sqlCmd.Parameters.AddRange(aspParams)
                Using adaSpotlessProcessedOrders As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCmd)
                    dtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                    ' The typed table receives only the filtered rows, in the sorted order.
                    adaSpotlessProcessedOrders.Fill(dtSpotlessProcessedOrders)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return dtSpotlessProcessedOrders
    End Function

    ''' <summary>
    '''	Return a populated clsRalbetoDtSpotlessProcessedOrders.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="stTransaction">SqlTransaction.</param>
    ''' <param name="aspParams">SqlParameter().</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtSpotlessProcessedOrders
        ' Like GetDataTable with parameters, except that parameters holding String values are
        ' matched with LIKE instead of '='.
        Dim dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        Try
            Dim alNames As New List(Of String)
            Dim strSql As String
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders]"
            ' The name check is the same as in the other parameter overloads; only the choice of
            ' comparison operator differs.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The operator is chosen from the runtime type of Value. Only a String gets LIKE,
                ' so the caller writes any %, _ or bracket wildcards into the value itself. For
                ' example, @Sender_UserAgent set to "Mozilla%" matches user agents that begin with
                ' that text.
                If TypeOf spParam.Value Is String Then
                    alNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, such as a Guid, a date, a number or DBNull.Value, use '='
                    ' as in GetDataTable.
                    alNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (alNames.Count > 0) Then
                strSql &= " WHERE " & Join(alNames.ToArray(), " AND ")
            End If
            Using sqlCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 15
                ' The parameter values are passed unchanged. Wildcards inside them are applied by
                ' LIKE on the server, not expanded here.
                sqlCmd.Parameters.AddRange(aspParams)
                Using adaSpotlessProcessedOrders As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCmd)
                    dtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                    ' Rows that satisfy all predicates, whether LIKE or '=', go into the new typed
                    ' table.
                    adaSpotlessProcessedOrders.Fill(dtSpotlessProcessedOrders)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return dtSpotlessProcessedOrders
    End Function

    ''' <summary>
    '''	Return a populated clsRalbetoDtSpotlessProcessedOrders.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order.</param>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="stTransaction">SqlTransaction.</param>
    ''' <param name="aspParams">SqlParameter().</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtSpotlessProcessedOrders
        ' Applies the same LIKE-or-equals filter as GetDataTableLike, followed by a caller-chosen
        ' ORDER BY.
        Dim dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        Try
            Dim alNames As New List(Of String)
            Dim strSql As String
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetDataTableLike, only String values get LIKE; all other values are
                ' compared with '='.
                If TypeOf spParam.Value Is String Then
                    alNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If (alNames.Count > 0) Then
                strSql &= " WHERE " & Join(alNames.ToArray(), " AND ")
            End If
            ' Checked after the WHERE clause is built and before the command is created, so an
            ' invalid sort order never reaches the server.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New System.ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            ' OrderByTerm supplies the ordering text, after any WHERE clause.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using sqlCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 15
                ' The parameters are bound to the finished SQL text, which now includes both the
                ' WHERE and the ORDER BY.
                sqlCmd.Parameters.AddRange(aspParams)
                Using adaSpotlessProcessedOrders As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCmd)
                    dtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                    adaSpotlessProcessedOrders.Fill(dtSpotlessProcessedOrders)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        ' Returns the filtered, sorted table. An invalid sort order or parameter name never gets
        ' this far.
        Return dtSpotlessProcessedOrders
    End Function

#End Region 'GetDataTable( scConnection, stTransaction, aspParams() )

#Region " GetDataTable( scConnection, stTransaction, guidSpotlessOrderID ) "

    ''' <summary>
    '''	Return a populated clsRalbetoDtSpotlessProcessedOrders.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="stTransaction">SqlTransaction.</param>
    ''' <param name="guidSpotlessOrderID">SpotlessOrderID.</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidSpotlessOrderID As System.Guid) As clsRalbetoDtSpotlessProcessedOrders
        ' Uses the same filter as GetDataRow, but returns every matching row in a table. A key
        ' with no match gives an empty table, never Nothing.
        Dim dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        Try
            Dim strSql As String
            ' The WHERE clause is fixed text with one placeholder, so unlike the ParamArray
            ' overloads there is no name check.
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders] WHERE [SpotlessOrderID] = @SpotlessOrderID"
            Using sqlCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 15
                ' The Guid is bound as a parameter, just as in GetDataRow.
                sqlCmd.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
                Using adaSpotlessProcessedOrders As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCmd)
                    dtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                    adaSpotlessProcessedOrders.Fill(dtSpotlessProcessedOrders)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return dtSpotlessProcessedOrders
    End Function

    ''' <summary>
    '''	Return a populated clsRalbetoDtSpotlessProcessedOrders.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order.</param>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="stTransaction">SqlTransaction.</param>
    ''' <param name="guidSpotlessOrderID">SpotlessOrderID.</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidSpotlessOrderID As System.Guid) As clsRalbetoDtSpotlessProcessedOrders
        Dim dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        Try
            ' The sort text is validated before the SQL is assembled. Nothing skips the check, and
            ' a string that does not match is refused.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New System.ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            Dim strSql As String
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders] WHERE [SpotlessOrderID] = @SpotlessOrderID ORDER BY " & OrderByTerm(strOrderBy)
            Using sqlCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 15
                ' The Guid parameter is bound after the SQL text, including the ORDER BY, has been
                ' built.
                sqlCmd.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
                Using adaSpotlessProcessedOrders As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCmd)
                    dtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                    ' Fills a new typed table with the ordered matching rows.
                    adaSpotlessProcessedOrders.Fill(dtSpotlessProcessedOrders)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return dtSpotlessProcessedOrders
    End Function

#End Region 'GetDataTable( scConnection, stTransaction, guidSpotlessOrderID )

#End Region 'GetDataTable

#Region " GetDataSet "

#Region " GetDataSet( scConnection, stTransaction )"

    ''' <summary>
    '''	Return a populated clsRalbetoDsSpotlessProcessedOrders.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="stTransaction">SqlTransaction.</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsSpotlessProcessedOrders
        ' Same full-table read as GetDataTable, but the rows are placed in a new typed data set
        ' instead of a standalone table.
        Dim dsSpotlessProcessedOrders As clsRalbetoDsSpotlessProcessedOrders

        Try
            ' No filter and no ordering: every row is read, in the order the server returns them.
            Dim strSql As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders]"
            Using sqlCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 15
                Using adaSpotlessProcessedOrders As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCmd)
                    ' A new typed data set is made on each call, so no rows carry over from
                    ' earlier calls.
                    dsSpotlessProcessedOrders = New clsRalbetoDsSpotlessProcessedOrders
                    ' The table name passed to Fill directs the results into the data set's table
                    ' of that name. Following DataAdapter rules, Fill adds the table if the data
                    ' set does not already have it.
                    adaSpotlessProcessedOrders.Fill(dsSpotlessProcessedOrders, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names GetDataSet, and the original exception is kept as InnerException.
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        ' The caller owns the returned data set.
        Return dsSpotlessProcessedOrders
    End Function

    ''' <summary>
    '''	Return a populated clsRalbetoDsSpotlessProcessedOrders.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order.</param>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="stTransaction">SqlTransaction.</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsSpotlessProcessedOrders
        ' The same read as GetDataSet, ordered by validated caller text.
        Dim dsSpotlessProcessedOrders As clsRalbetoDsSpotlessProcessedOrders

        Try
            ' The check happens before the SQL text is built. Nothing skips it, and a non-matching
            ' string raises an ArgumentException, which the Catch below wraps.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New System.ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            ' The ordering text is built by OrderByTerm from the checked strOrderBy.
            Dim strSql As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders] ORDER BY " & OrderByTerm(strOrderBy)
            Using sqlCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 15
                Using adaSpotlessProcessedOrders As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCmd)
                    dsSpotlessProcessedOrders = New clsRalbetoDsSpotlessProcessedOrders
                    adaSpotlessProcessedOrders.Fill(dsSpotlessProcessedOrders, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        ' Returns the populated, sorted data set.
        Return dsSpotlessProcessedOrders
    End Function

#End Region 'GetDataSet( scConnection, stTransaction )

#Region " GetDataSet( scConnection, stTransaction, aspParams() )"

    ''' <summary>
    '''	Return a populated clsRalbetoDsSpotlessProcessedOrders.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="stTransaction">SqlTransaction.</param>
    ''' <param name="aspParams">SqlParameter().</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        ' Filters with the same '=' predicates built from parameter names as the GetDataTable
        ' ParamArray overload, but returns a typed data set.
        Dim dsSpotlessProcessedOrders As clsRalbetoDsSpotlessProcessedOrders

        Try
            Dim alNames As New List(Of String)
            Dim strSql As String
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders]"
            ' If no parameters are passed, no WHERE clause is added and every row is returned.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' A name without a leading '@' stops the read before any SQL runs.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, @To_SpotlessSupplierID becomes "[To_SpotlessSupplierID] =
                ' @To_SpotlessSupplierID".
                alNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If (alNames.Count > 0) Then
                ' Several predicates are joined with AND, so each added parameter narrows the
                ' result further.
                strSql &= " WHERE " & Join(alNames.ToArray(), " AND ")
            End If
            Using sqlCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 15
                ' Binds the caller's SqlParameter objects to the placeholders written from their
                ' own names.
                sqlCmd.Parameters.AddRange(aspParams)
                Using adaSpotlessProcessedOrders As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCmd)
                    dsSpotlessProcessedOrders = New clsRalbetoDsSpotlessProcessedOrders
                    adaSpotlessProcessedOrders.Fill(dsSpotlessProcessedOrders, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        Return dsSpotlessProcessedOrders
    End Function

    ''' <summary>
    '''	Return a populated clsRalbetoDsSpotlessProcessedOrders.
    ''' </summary>
    ''' <param name="strOrderBy">Sort order.</param>
    ''' <param name="scConnection">SqlConnection.</param>
    ''' <param name="stTransaction">SqlTransaction.</param>
    ''' <param name="aspParams">SqlParameter().</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSpotlessProcessedOrders
        ' The parameter-name filter plus a caller-chosen ORDER BY, returned as a typed data set.
        Dim dsSpotlessProcessedOrders As clsRalbetoDsSpotlessProcessedOrders

        Try
            Dim alNames As New List(Of String)
            Dim strSql As String
            strSql = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Predicates are built the same way as in the unsorted GetDataSet overload, so
                ' both produce the same WHERE clause.
                alNames.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If (alNames.Count > 0) Then
                strSql &= " WHERE " & Join(alNames.ToArray(), " AND ")
            End If
            ' A bad parameter name has already been reported before this check is reached. The
            ' sort text is validated only after the WHERE clause is complete.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New System.ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            ' The ORDER BY goes after any WHERE clause. With no parameters it follows the FROM
            ' clause directly.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using sqlCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 15
                ' Binding happens only after the full SQL text is fixed, so each placeholder has a
                ' matching parameter.
                sqlCmd.Parameters.AddRange(aspParams)
                Using adaSpotlessProcessedOrders As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlCmd)
                    dsSpotlessProcessedOrders = New clsRalbetoDsSpotlessProcessedOrders
                    adaSpotlessProcessedOrders.Fill(dsSpotlessProcessedOrders, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try

        ' Returns the data set. The caller owns it and must dispose of it.
        Return dsSpotlessProcessedOrders
    End Function

#End Region 'GetDataSet( scConnection, stTransaction, aspParams() )

#End Region 'GetDataSet

#End Region 'Public Methods

End Class 'clsRalbetoDbSpotlessProcessedOrders
