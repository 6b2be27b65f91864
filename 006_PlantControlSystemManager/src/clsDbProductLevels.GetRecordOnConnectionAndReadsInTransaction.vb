Partial Friend NotInheritable Class clsDbProductLevels


#Region " Public Methods "

    ''' <summary>
    ''' Retrues the specified records from the "ProductLevels" table.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for the data retrieval.</param>
    ''' <param name="aspParams">SQL Parameters to be used as selection criteria.</param>
    ''' <returns>Typed Dataset containing the selected records.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if any exception occurs.</exception>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProductLevels


        Try

            Dim strSql As String
            Dim aListWhere = New System.Collections.Generic.List(Of String)
            Dim arParam As SqlClient.SqlParameter


            strSql = "SELECT [fldProductLevelsDate]" & _
            ", [fldProductCode]" & _
            ", [fldProductLevelsQty]" & _
            ", [fldProductLevelsWeight]" & _
            ", [fldProductValue]" & _
             " FROM [ProductLevels]"

            'add where clause(s)
            For Each arParam In aspParams
                ' Each parameter's name doubles as the column it filters: "@fldProductCode"
                ' filters [fldProductCode]. The name is also written verbatim as the SQL variable,
                ' so it must start with '@'. This throw happens inside the Try, so the caller
                ' receives it nested inside the ApplicationException built below.
                If arParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & arParam.ParameterName)
                ' Trim("@") strips '@' from both ends of the name. For example, "@fldProductCode"
                ' produces "[fldProductCode] = @fldProductCode".
                aListWhere.Add("[" & arParam.ParameterName.Trim("@") & "] = " & arParam.ParameterName)
            Next

            ' With no parameters, no WHERE is added and every row in the table is returned.
            If aListWhere.Count > 0 Then
                ' Filters are always combined with AND. For example, two parameters give " WHERE
                ' [fldProductLevelsDate] = @fldProductLevelsDate AND [fldProductCode] =
                ' @fldProductCode".
                strSql &= " WHERE " & System.String.Join(" AND ", aListWhere.ToArray)
            End If


            ' No transaction is set on this command. SqlClient rejects a command that has no
            ' Transaction on a connection with a pending local transaction, so this method only
            ' works on a connection without one.
            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)
                ' Thirty seconds is the same as the SqlCommand default. A query that runs longer
                ' raises a SqlException, which reaches the caller wrapped like any other failure.
                cmdToExecute.CommandTimeout = 30
                ' The caller's own parameter objects are attached here. ADO.NET lets a
                ' SqlParameter belong to only one command's collection, so reusing the same
                ' instances for a second call fails.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dsToReturn As New clsDsProductLevels
                    ' Fill writes into the dataset table named "ProductLevels" and adds a new
                    ' table if the dataset has none by that name. If the connection is closed,
                    ' Fill opens it and closes it again afterwards.
                    daToFill.Fill(dsToReturn, "ProductLevels")
                    Return dsToReturn
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException

            ' Thread aborts are rethrown as they are rather than being wrapped. This Catch must
            ' come before the general one, because Catch clauses are tested in order.
            Throw
        Catch ex As Exception

            ' Every other failure, including the '@' check above, becomes an ApplicationException
            ' that keeps the original as InnerException.
            Throw New System.ApplicationException("clsDbProductLevels.GetRecord: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
        End Try

    End Function '#End Function GetRecord


    ''' <summary>
    ''' Retrues the specified records from the "ProductLevels" table using field values with wildcards that are DB specific.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for the data retrieval.</param>
    ''' <param name="aspParams">SQL Parameters to be used as selection criteria.</param>
    ''' <returns>Typed Dataset containing the selected records.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if any exception occurs.</exception>
    Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProductLevels


        ' This works like GetRecord, except that string values are matched with LIKE, so the
        ' caller supplies the wildcards, such as "AB%". It also runs without a transaction, under
        ' the same restriction as GetRecord.
        Try

            Dim strSql As String
            Dim aListWhere = New System.Collections.Generic.List(Of String)
            Dim arParam As SqlClient.SqlParameter


            strSql = "SELECT [fldProductLevelsDate]" & _
            ", [fldProductCode]" & _
            ", [fldProductLevelsQty]" & _
            ", [fldProductLevelsWeight]" & _
            ", [fldProductValue]" & _
             " FROM [ProductLevels]"

            'add where clause(s)
            For Each arParam In aspParams
                If arParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & arParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on SqlDbType. A DBNull
                ' value takes the equality branch, and "= NULL" matches no rows under SQL Server's
                ' default null handling.
                If TypeOf arParam.Value Is String Then
                    ' A % or _ inside the value acts as a wildcard. A caller wanting a literal %
                    ' or _ must escape it, for example as "[%]".
                    aListWhere.Add("[" & arParam.ParameterName.Trim("@") & "] LIKE " & arParam.ParameterName)
                Else
                    aListWhere.Add("[" & arParam.ParameterName.Trim("@") & "] = " & arParam.ParameterName)
                End If
            Next

            If aListWhere.Count > 0 Then
                strSql &= " WHERE " & System.String.Join(" AND ", aListWhere.ToArray)
            End If


            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dsToReturn As New clsDsProductLevels
                    daToFill.Fill(dsToReturn, "ProductLevels")
                    Return dsToReturn
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException

            Throw
        Catch ex As Exception

            Throw New System.ApplicationException("clsDbProductLevels.GetRecord: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
        End Try

    End Function '#End Function GetRecordLike


    ''' <summary>
    ''' Retrues the specified records from the "ProductLevels" table.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for the data retrieval.</param>
    ''' <param name="stTransaction">Transaction that this action will be a part of.</param>
    ''' <returns>clsDrProductLevels containing the selected record or nothing if no record found.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if any exception occurs.</exception>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrProductLevels
        ' Returns Nothing when the table is empty and otherwise the first row. There is no WHERE
        ' and no ORDER BY, so the whole table is read and the server decides which row comes
        ' first.
        Dim drReturn As clsDrProductLevels = Nothing

        Try

            Dim strSql As String

            strSql = "SELECT [fldProductLevelsDate]" &
            ", [fldProductCode]" &
            ", [fldProductLevelsQty]" &
            ", [fldProductLevelsWeight]" &
            ", [fldProductValue]" &
             " FROM [ProductLevels]"

            ' The transaction must belong to scConnection. Passing Nothing works only when the
            ' connection has no pending transaction.
            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Using dtToFill As New clsDtProductLevels
                        daToFill.Fill(dtToFill)
                        If dtToFill.Rows.Count > 0 Then
                            ' Only row 0 is returned, and any further rows are discarded.
                            drReturn = dtToFill.Rows(0)
                        End If
                    End Using
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductLevels.GetDataRow: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function '#End Function GetDataRow


    ''' <summary>
    ''' Retrues the specified records from the "ProductLevels" table.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for the data retrieval.</param>
    ''' <param name="stTransaction">Transaction that this action will be a part of.</param>
    ''' <param name="aspParams">SQL Parameters to be used as selection criteria.</param>
    ''' <returns>clsDrProductLevels containing the selected record or nothing if no record found.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if any exception occurs.</exception>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrProductLevels
        ' Filters by equality on each parameter, following the same naming rule as GetRecord. If
        ' several rows match, only the first is returned, in no defined order. Returns Nothing
        ' when nothing matches.
        Dim drReturn As clsDrProductLevels = Nothing

        Try

            Dim strSql As String
            Dim aListWhere = New System.Collections.Generic.List(Of String)
            Dim arParam As SqlClient.SqlParameter


            strSql = "SELECT [fldProductLevelsDate]" &
            ", [fldProductCode]" &
            ", [fldProductLevelsQty]" &
            ", [fldProductLevelsWeight]" &
            ", [fldProductValue]" &
             " FROM [ProductLevels]"

            'add where clause(s)
            For Each arParam In aspParams
                If arParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & arParam.ParameterName)
                aListWhere.Add("[" & arParam.ParameterName.Trim("@") & "] = " & arParam.ParameterName)
            Next

            If aListWhere.Count > 0 Then
                strSql &= " WHERE " & System.String.Join(" AND ", aListWhere.ToArray)
            End If

            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Using dtToFill As New clsDtProductLevels
                        daToFill.Fill(dtToFill)
                        If dtToFill.Rows.Count > 0 Then
                            drReturn = dtToFill.Rows(0)
                        End If
                    End Using
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductLevels.GetDataRow: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function '#End Function GetDataRow


    ''' <summary>
    ''' Retrues the specified records from the "ProductLevels" table.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for the data retrieval.</param>
    ''' <param name="stTransaction">Transaction that this action will be a part of.</param>
    ''' <param name="aspParams">SQL Parameters to be used as selection criteria.</param>
    ''' <returns>clsDrProductLevels containing the selected record or nothing if no record found.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if any exception occurs.</exception>
    Friend Shared Overloads Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrProductLevels
        ' Same as the filtered GetDataRow, but string values use LIKE with caller-supplied
        ' wildcards and other values use equality. Only the first matching row is returned, in no
        ' defined order, or Nothing if none matches.
        Dim drReturn As clsDrProductLevels = Nothing

        Try

            Dim strSql As String
            Dim aListWhere = New System.Collections.Generic.List(Of String)
            Dim arParam As SqlClient.SqlParameter


            strSql = "SELECT [fldProductLevelsDate]" &
            ", [fldProductCode]" &
            ", [fldProductLevelsQty]" &
            ", [fldProductLevelsWeight]" &
            ", [fldProductValue]" &
             " FROM [ProductLevels]"

            'add where clause(s)
            For Each arParam In aspParams
                If arParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & arParam.ParameterName)
                If TypeOf arParam.Value Is String Then
                    aListWhere.Add("[" & arParam.ParameterName.Trim("@") & "] LIKE " & arParam.ParameterName)
                Else
                    aListWhere.Add("[" & arParam.ParameterName.Trim("@") & "] = " & arParam.ParameterName)
                End If
            Next

            If aListWhere.Count > 0 Then
                strSql &= " WHERE " & System.String.Join(" AND ", aListWhere.ToArray)
            End If

            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Using dtToFill As New clsDtProductLevels
                        daToFill.Fill(dtToFill)
                        If dtToFill.Rows.Count > 0 Then
                            drReturn = dtToFill.Rows(0)
                        End If
                    End Using
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductLevels.GetDataRow: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function '#End Function GetDataRowLike


    ''' <summary>
    ''' Returns the specified (single) record from the "ProductLevels" table.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for the data retrieval.</param>
    ''' <param name="stTransaction">Transaction that this action will be a part of.</param>
    ''' <param name="dtfldProductLevelsDate">Key identifier.</param>
    ''' <param name="strfldProductCode">Key identifier.</param>
    ''' <returns>clsDrProductLevels containing the selected record or nothing if no record found.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if any exception occurs.</exception>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal dtfldProductLevelsDate As DateTime, ByVal strfldProductCode As String) As clsDrProductLevels
        ' Looks up one record by date plus product code and returns Nothing when there is no
        ' match.
        Dim drReturn As clsDrProductLevels = Nothing

        Try

            Dim strSql As String

            strSql = "SELECT [fldProductLevelsDate]" &
            ", [fldProductCode]" &
            ", [fldProductLevelsQty]" &
            ", [fldProductLevelsWeight]" &
            ", [fldProductValue]" &
             " FROM [ProductLevels]" &
             " WHERE [fldProductLevelsDate] = @fldProductLevelsDate" &
             " AND [fldProductCode] = @fldProductCode"

            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.DateTime from this value, and that type starts at
                ' the year 1753. An unset DateTime (DateTime.MinValue) therefore fails when the
                ' command runs. The comparison is exact to the time of day, so a value with a time
                ' part only finds rows stored with that same time.
                cmdToExecute.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
                ' A Nothing product code leaves the parameter without a value. SqlClient then
                ' reports it as not supplied, and the error surfaces as an ApplicationException.
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Using dtToFill As New clsDtProductLevels
                        daToFill.Fill(dtToFill)
                        If dtToFill.Rows.Count > 0 Then
                            drReturn = dtToFill.Rows(0)
                        End If
                    End Using
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductLevels.GetDataRow: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function '#End Function GetDataRow


    ''' <summary>
    ''' Returns all records from the "ProductLevels" table.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for the data retrieval.</param>
    ''' <param name="stTransaction">Transaction that this action will be a part of.</param>
    ''' <returns>clsDtProductLevels containing the selected records.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if any exception occurs.</exception>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtProductLevels

        ' Returns every row and never Nothing. If the table is empty, the result is an empty
        ' table.
        Try

            Dim strSql As String

            strSql = "SELECT [fldProductLevelsDate]" &
            ", [fldProductCode]" &
            ", [fldProductLevelsQty]" &
            ", [fldProductLevelsWeight]" &
            ", [fldProductValue]" &
             " FROM [ProductLevels]"

            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dtToReturn As New clsDtProductLevels
                    daToFill.Fill(dtToReturn)
                    Return dtToReturn
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductLevels.GetDataTable: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
        End Try

    End Function '#End Function GetDataTable

    ''' <summary>
    ''' Returns all records from the "ProductLevels" table.
    ''' </summary>
    ''' <param name="strOrderBy">Sort Column(s) and order</param>
    ''' <param name="scConnection">Connection to use for the data retrieval.</param>
    ''' <param name="stTransaction">Transaction that this action will be a part of.</param>
    ''' <returns>clsDtProductLevels containing the selected records.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if any exception occurs.</exception>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtProductLevels

        ' Same as GetDataTable, but sorted. GetOrderByClause runs before any query is sent, so an
        ' invalid sort expression fails without touching the database and comes back wrapped in
        ' ApplicationException.
        Try

            Dim strSql As String

            strSql = "SELECT [fldProductLevelsDate]" &
            ", [fldProductCode]" &
            ", [fldProductLevelsQty]" &
            ", [fldProductLevelsWeight]" &
            ", [fldProductValue]" &
             " FROM [ProductLevels]" &
             " ORDER BY " & GetOrderByClause(strOrderBy)

            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dtToReturn As New clsDtProductLevels
                    daToFill.Fill(dtToReturn)
                    Return dtToReturn
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductLevels.GetDataTable: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
        End Try

    End Function '#End Function GetDataTableSort


    ''' <summary>
    ''' Retrues the specified records from the "ProductLevels" table.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for the data retrieval.</param>
    ''' <param name="stTransaction">Transaction that this action will be a part of.</param>
    ''' <param name="aspParams">SQL Parameters to be used as selection criteria.</param>
    ''' <returns>clsDtProductLevels containing the selected records.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if any exception occurs.</exception>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductLevels

        ' Filters by equality on each parameter, following the same naming rule as GetRecord.
        ' Returns an empty table rather than Nothing when nothing matches.
        Try

            Dim strSql As String
            Dim aListWhere = New System.Collections.Generic.List(Of String)
            Dim arParam As SqlClient.SqlParameter


            strSql = "SELECT [fldProductLevelsDate]" &
            ", [fldProductCode]" &
            ", [fldProductLevelsQty]" &
            ", [fldProductLevelsWeight]" &
            ", [fldProductValue]" &
             " FROM [ProductLevels]"

            'add where clause(s)
            For Each arParam In aspParams
                If arParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & arParam.ParameterName)
                aListWhere.Add("[" & arParam.ParameterName.Trim("@") & "] = " & arParam.ParameterName)
            Next

            If aListWhere.Count > 0 Then
                strSql &= " WHERE " & System.String.Join(" AND ", aListWhere.ToArray)
            End If

            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dtToReturn As New clsDtProductLevels
                    daToFill.Fill(dtToReturn)
                    Return dtToReturn
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductLevels.GetDataTable: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
        End Try

    End Function '#End Function GetDataTable

    ''' <summary>
    ''' Retrues the specified records from the "ProductLevels" table.
    ''' </summary>
    ''' <param name="strOrderBy">Sort Column(s) and order</param>
    ''' <param name="scConnection">Connection to use for the data retrieval.</param>
    ''' <param name="stTransaction">Transaction that this action will be a part of.</param>
    ''' <param name="aspParams">SQL Parameters to be used as selection criteria.</param>
    ''' <returns>clsDtProductLevels containing the selected records.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if any exception occurs.</exception>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductLevels

        ' Filters by equality, then sorts using the validated ORDER BY.
        Try

            Dim strSql As String
            Dim aListWhere = New System.Collections.Generic.List(Of String)
            Dim arParam As SqlClient.SqlParameter


            strSql = "SELECT [fldProductLevelsDate]" & _
            ", [fldProductCode]" & _
            ", [fldProductLevelsQty]" & _
            ", [fldProductLevelsWeight]" & _
            ", [fldProductValue]" &
             " FROM [ProductLevels]"

            'add where clause(s)
            For Each arParam In aspParams
                If arParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & arParam.ParameterName)
                aListWhere.Add("[" & arParam.ParameterName.Trim("@") & "] = " & arParam.ParameterName)
            Next

            If aListWhere.Count > 0 Then
                strSql &= " WHERE " & System.String.Join(" AND ", aListWhere.ToArray)
            End If

            ' ORDER BY has to follow the WHERE clause, so the sort is appended only after the
            ' filters.
            strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dtToReturn As New clsDtProductLevels
                    daToFill.Fill(dtToReturn)
                    Return dtToReturn
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductLevels.GetDataTable: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
        End Try

    End Function '#End Function GetDataTableSort

    ''' <summary>
    ''' Retrues the specified records from the "ProductLevels" table.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for the data retrieval.</param>
    ''' <param name="stTransaction">Transaction that this action will be a part of.</param>
    ''' <param name="aspParams">SQL Parameters to be used as selection criteria.</param>
    ''' <returns>clsDtProductLevels containing the selected records.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if any exception occurs.</exception>
    Friend Shared Overloads Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductLevels

        ' Returns all matching rows, using LIKE for string values and equality for others. The
        ' wildcards come from the caller.
        Try

            Dim strSql As String
            Dim aListWhere = New System.Collections.Generic.List(Of String)
            Dim arParam As SqlClient.SqlParameter


            strSql = "SELECT [fldProductLevelsDate]" &
            ", [fldProductCode]" &
            ", [fldProductLevelsQty]" &
            ", [fldProductLevelsWeight]" &
            ", [fldProductValue]" &
             " FROM [ProductLevels]"

            'add where clause(s)
            For Each arParam In aspParams
                If arParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & arParam.ParameterName)
                If TypeOf arParam.Value Is String Then
                    aListWhere.Add("[" & arParam.ParameterName.Trim("@") & "] LIKE " & arParam.ParameterName)
                Else
                    aListWhere.Add("[" & arParam.ParameterName.Trim("@") & "] = " & arParam.ParameterName)
                End If
            Next

            If aListWhere.Count > 0 Then
                strSql &= " WHERE " & System.String.Join(" AND ", aListWhere.ToArray)
            End If

            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dtToReturn As New clsDtProductLevels
                    daToFill.Fill(dtToReturn)
                    Return dtToReturn
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductLevels.GetDataTable: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
        End Try

    End Function '#End Function GetDataTableLike

    ''' <summary>
    ''' Retrues the specified records from the "ProductLevels" table.
    ''' </summary>
    ''' <param name="strOrderBy">Sort Column(s) and order</param>
    ''' <param name="scConnection">Connection to use for the data retrieval.</param>
    ''' <param name="stTransaction">Transaction that this action will be a part of.</param>
    ''' <param name="aspParams">SQL Parameters to be used as selection criteria.</param>
    ''' <returns>clsDtProductLevels containing the selected records.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if any exception occurs.</exception>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductLevels

        ' Same filtering as GetDataTableLike, followed by the validated sort.
        Try

            Dim strSql As String
            Dim aListWhere = New System.Collections.Generic.List(Of String)
            Dim arParam As SqlClient.SqlParameter


            strSql = "SELECT [fldProductLevelsDate]" & _
            ", [fldProductCode]" & _
            ", [fldProductLevelsQty]" & _
            ", [fldProductLevelsWeight]" & _
            ", [fldProductValue]" &
             " FROM [ProductLevels]"

            'add where clause(s)
            For Each arParam In aspParams
                If arParam.ParameterName.StartsWith("@") = False Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & arParam.ParameterName)
                If TypeOf arParam.Value Is String Then
                    aListWhere.Add("[" & arParam.ParameterName.Trim("@") & "] LIKE " & arParam.ParameterName)
                Else
                    aListWhere.Add("[" & arParam.ParameterName.Trim("@") & "] = " & arParam.ParameterName)
                End If
            Next

            If aListWhere.Count > 0 Then
                strSql &= " WHERE " & System.String.Join(" AND ", aListWhere.ToArray)
            End If

            ' As in GetDataTableSort, ORDER BY is appended after any WHERE clause.
            strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dtToReturn As New clsDtProductLevels
                    daToFill.Fill(dtToReturn)
                    Return dtToReturn
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductLevels.GetDataTable: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
        End Try

    End Function '#End Function GetDataTableLikeSort


    ''' <summary>
    ''' Returns the specified (single) record from the "ProductLevels" table.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for the data retrieval.</param>
    ''' <param name="stTransaction">Transaction that this action will be a part of.</param>
    ''' <param name="dtfldProductLevelsDate">Key identifier.</param>
    ''' <param name="strfldProductCode">Key identifier.</param>
    ''' <returns>clsDtProductLevels containing the selected records.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if any exception occurs.</exception>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal dtfldProductLevelsDate As DateTime, ByVal strfldProductCode As String) As clsDtProductLevels

        ' Uses the same key lookup as the key-based GetDataRow but returns a table. When nothing
        ' matches, that table is empty rather than Nothing.
        Try

            Dim strSql As String

            strSql = "SELECT [fldProductLevelsDate]" &
            ", [fldProductCode]" &
            ", [fldProductLevelsQty]" &
            ", [fldProductLevelsWeight]" &
            ", [fldProductValue]" &
             " FROM [ProductLevels]" &
             " WHERE [fldProductLevelsDate] = @fldProductLevelsDate" &
             " AND [fldProductCode] = @fldProductCode"

            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The same DateTime rules apply as in the key-based GetDataRow: the year must be
                ' 1753 or later, and the match is exact to the time of day.
                cmdToExecute.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dtToReturn As New clsDtProductLevels
                    daToFill.Fill(dtToReturn)
                    Return dtToReturn
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductLevels.GetDataTable: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
        End Try

    End Function '#End Function GetDataTable


    ''' <summary>
    ''' Returns the specified (single) record from the "ProductLevels" table.
    ''' </summary>
    ''' <param name="strOrderBy">Sort Column(s) and order</param>
    ''' <param name="scConnection">Connection to use for the data retrieval.</param>
    ''' <param name="stTransaction">Transaction that this action will be a part of.</param>
    ''' <param name="dtfldProductLevelsDate">Key identifier.</param>
    ''' <param name="strfldProductCode">Key identifier.</param>
    ''' <returns>clsDtProductLevels containing the selected records.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if any exception occurs.</exception>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal dtfldProductLevelsDate As DateTime, ByVal strfldProductCode As String) As clsDtProductLevels

        ' Key lookup as in GetDataTable, with the rows ordered by the validated sort expression.
        Try

            Dim strSql As String

            strSql = "SELECT [fldProductLevelsDate]" &
            ", [fldProductCode]" &
            ", [fldProductLevelsQty]" &
            ", [fldProductLevelsWeight]" &
            ", [fldProductValue]" &
             " FROM [ProductLevels]" &
             " WHERE [fldProductLevelsDate] = @fldProductLevelsDate" &
             " AND [fldProductCode] = @fldProductCode" &
             " ORDER BY " & GetOrderByClause(strOrderBy)

            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dtToReturn As New clsDtProductLevels
                    daToFill.Fill(dtToReturn)
                    Return dtToReturn
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductLevels.GetDataTable: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
        End Try

    End Function '#End Function GetDataTableSort


    ''' <summary>
    ''' Retrues the specified records from the "ProductLevels" table.
    ''' </summary>
    ''' <param name="scConnection">Connection to use for the data retrieval.</param>
    ''' <param name="stTransaction">Transaction that this action will be a part of.</param>
    ''' <returns>clsDsProductLevels containing the selected records.</returns>
    ''' <exception cref="System.ApplicationException">Thrown if any exception occurs.</exception>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsProductLevels

        ' Returns every row inside the typed dataset, under the table name "ProductLevels", using
        ' the caller's transaction.
        Try

            Dim strSql As String

            strSql = "SELECT [fldProductLevelsDate]" &
            ", [fldProductCode]" &
            ", [fldProductLevelsQty]" &
            ", [fldProductLevelsWeight]" &
            ", [fldProductValue]" &
             " FROM [ProductLevels]"

            Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
                    Dim dsToReturn As New clsDsProductLevels
                    daToFill.Fill(dsToReturn, "ProductLevels")
                    Return dsToReturn
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & ex.Message, ex)
        End Try

    End Function '#End Function GetDataSet


    ''' <summary>
    ''' Builds the ORDER BY text from a comma-separated list of "column [ASC|DESC]" items. Only the
    ''' five column names below and the words ASC or DESC ever reach the SQL text, and anything else
    ''' throws. For example, "fldproductcode desc, [fldProductLevelsQty]" becomes "[fldProductCode]
    ''' DESC, [fldProductLevelsQty]".
    ''' </summary>
    Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String
        ' This list must name every column a caller may sort on, and its spelling is what gets
        ' written to the SQL. A column left out of this list cannot be sorted on, even if the
        ' SELECT returns it.
        Dim astrColumns() As String = {"fldProductLevelsDate", "fldProductCode", "fldProductLevelsQty", "fldProductLevelsWeight", "fldProductValue"}
        Dim aListOrder As New System.Collections.Generic.List(Of String)

        ' An empty string or a stray comma, as in "fldProductCode,", yields an empty item and
        ' throws below. Nothing here raises NullReferenceException, which the calling methods wrap
        ' in ApplicationException.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Any space, tab or line break separates the column from the direction, so
            ' "fldProductCode<tab>DESC" is accepted. An item of three or more words, such as
            ' "fldProductCode DESC x", throws.
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)

            ' Brackets are optional, so "[fldProductCode]" and "fldProductCode" are the same
            ' column. Every leading '[' and trailing ']' is removed, not just one of each.
            Dim strColumn As String = astrParts(0).TrimStart("["c).TrimEnd("]"c)
            ' The match ignores case, so "FLDPRODUCTCODE" selects the same column.
            Dim intIndex As Integer = System.Array.FindIndex(astrColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If intIndex < 0 Then Throw New System.ApplicationException("Invalid sort column: " & astrParts(0))

            ' The name from the list is bracketed, not the caller's text, so the SQL always uses
            ' the canonical spelling.
            Dim strItemSql As String = "[" & astrColumns(intIndex) & "]"
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    ' The direction is upper-cased, so "desc" is written as "DESC". An item
                    ' without a direction sorts ascending, which is SQL Server's default.
                    strItemSql &= " " & astrParts(1).ToUpperInvariant()
                Else
                    Throw New System.ApplicationException("Invalid sort direction: " & astrParts(1))
                End If
            End If
            aListOrder.Add(strItemSql)
        Next

        ' Items keep the caller's order, and earlier items take precedence in the sort. For
        ' example, "fldProductLevelsDate, fldProductCode DESC" sorts by date first, then by code
        ' descending within each date.
        Return System.String.Join(", ", aListOrder.ToArray)
    End Function


#End Region '#Region " Public Methods "


End Class '#End Class
