Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbGoodsReceivedDetails
    ''' <summary>
    ''' Updates an existing record in the GoodsReceivedDetails table.
    ''' </summary>
    ''' <param name="scConnection">Connection to the database.</param>
    ''' <param name="stTransaction">Transaction context for the update.</param>
    ''' <param name="lngfldGoodsReceivedID">Value for the fldGoodsReceivedID field, which is part of the record's primary key.</param>
    ''' <param name="strfldProductCode">Value for the fldProductCode field, which is part of the record's primary key.</param>
    ''' <param name="aspParams">Fields to update and their new values.  (List parameter names with leading "@" e.g. "@fldName".)</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldGoodsReceivedID As Long, ByVal strfldProductCode As String, ByVal ParamArray aspParams() As SqlParameter)
        ' The caller owns the connection and the transaction. The connection must already be open
        ' with stTransaction begun on it, because a command on a connection with a pending
        ' transaction must carry that transaction. This method never opens, commits or rolls back,
        ' so on an error the caller decides whether to roll back.
        Dim strSql As String
        Dim aList As List(Of String)

        ' One "[column] = @column" entry is collected per parameter, and they are joined with ", "
        ' into the SET list.
        aList = New List(Of String)
        Try

            '* Create SQL command from provided parameters
            For Each spParam As SqlParameter In aspParams
                ' Without the leading "@", the clause would read "[fldX] = fldX", which sets the
                ' column to its own value instead of the parameter.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name comes from the parameter name, so each parameter name must equal
                ' a column name. For example, "@fldGoodsReceivedQty" becomes
                ' "[fldGoodsReceivedQty] = @fldGoodsReceivedQty".
                aList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            '* Create SQL statement to update the record
            strSql = "UPDATE [GoodsReceivedDetails] SET " & String.Join(", ", aList.ToArray) & " WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode"

            '* Connect to the database and do the update
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' The timeout is in seconds, and the update is aborted if it runs longer than 30
                ' seconds.
                cmdToExecute.CommandTimeout = 30
                ' The key parameters are added here, so aspParams must not reuse
                ' "@fldGoodsReceivedID" or "@fldProductCode". A second parameter with either name
                ' would declare the same SQL variable twice, so the key columns cannot be changed
                ' through aspParams.
                cmdToExecute.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                ' The caller's SqlParameter objects are attached to this command. One SqlParameter
                ' cannot sit in two parameter collections at once, so pass new parameter objects
                ' on each call instead of ones given to an earlier command.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' The affected row count is not checked, so a key that matches no row completes
                ' without any error.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown as is, so an aborting thread is not reported as a
            ' data error wrapped in ApplicationException.
            Throw
        Catch ex As Exception
            '* An error occured
            Throw New ApplicationException("clsDbGoodsReceivedDetails.Update: Error updating record in table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a clsDrGoodsReceivedDetails object filled with data taken from the database.
    ''' </summary>
    ''' <returns>clsDrGoodsReceivedDetails object filled with data.</returns>
    Friend Overloads Shared Function GetDataRow() As clsDrGoodsReceivedDetails
        ' With no filter this reads the whole table and keeps only its first row.
        GetDataRow = Nothing

        Try
            Dim strSql As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            ' Each read opens its own connection from the connection string, so it takes no part
            ' in any transaction the caller holds on another connection.
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dt As clsDtGoodsReceivedDetails = New clsDtGoodsReceivedDetails
                            daAdapter.Fill(dt)
                            ' Only the first row is returned and any further matches are dropped.
                            ' Without an ORDER BY, which row comes first is not defined, and
                            ' Nothing is returned when the table is empty.
                            If dt.Rows.Count > 0 Then GetDataRow = dt.Rows(0)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException passes through unchanged and only other errors are wrapped
            ' with the table name and the inner exception.
            Throw
        Catch ex As Exception
            '* An error occured
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataRow: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns a clsDrGoodsReceivedDetails object filled with data taken from the database.
    ''' </summary>
    ''' <param name="aspParams">Parameters to add to the SQL WHERE clause to limit the data retrieved.</param>
    ''' <returns>clsDrGoodsReceivedDetails object filled with data.</returns>
    Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrGoodsReceivedDetails
        GetDataRow = Nothing

        Try
            Dim strSql As String
            Dim alWhereClauses As List(Of String) = New List(Of String)

            '* Create SQL statement to retrieve data
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            '* Create SQL where clauses for provided parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A value of DBNull compared with "=" matches no row under the default ANSI_NULLS
                ' setting, so this cannot find rows whose column is NULL.
                alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            '* Add where clauses to sql statement
            If alWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(alWhereClauses.ToArray, " AND ")

            '* Connect to the database and get the requested record
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The caller's SqlParameter objects are attached to this command. Pass new
                    ' ones on each call, because a parameter already held by another command's
                    ' collection raises an error.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dt As clsDtGoodsReceivedDetails = New clsDtGoodsReceivedDetails
                            daAdapter.Fill(dt)
                            ' Only the first matching row is returned and any further matches are
                            ' dropped. Without an ORDER BY, which row comes first is not defined,
                            ' and Nothing is returned when nothing matches.
                            If dt.Rows.Count > 0 Then GetDataRow = dt.Rows(0)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            '* An error occured
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataRow: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDrGoodsReceivedDetails object filled with data taken from the database.
    ''' </summary>
    ''' <param name="aspParams">Parameters to add to the SQL WHERE clause to limit the data retrieved.</param>
    ''' <returns>clsDrGoodsReceivedDetails object filled with data.</returns>
    ''' <remarks>If any of the parameters is of type string, then use SQL WHERE operator LIKE instead of equality.</remarks>
    Friend Overloads Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrGoodsReceivedDetails
        GetDataRowLike = Nothing

        Try
            Dim strSql As String
            Dim alWhereClauses As List(Of String) = New List(Of String)

            '* Create SQL statement to retrieve data
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            '* Create SQL where clauses for provided parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only string values switch to LIKE, so the caller puts any wildcards in the
                ' value. For example, a value of "AB%" matches every value starting with "AB". A
                ' string with no wildcard matches much like equality. Numbers, dates and DBNull
                ' always use "=".
                If TypeOf spParam.Value Is String Then
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            '* Add where clauses to sql statement
            If alWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(alWhereClauses.ToArray, " AND ")

            '* Connect to the database and get the requested record
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dt As clsDtGoodsReceivedDetails = New clsDtGoodsReceivedDetails
                            daAdapter.Fill(dt)
                            ' Only the first matching row is returned. Several rows can match a
                            ' LIKE pattern, and which comes first is not defined without an ORDER
                            ' BY.
                            If dt.Rows.Count > 0 Then GetDataRowLike = dt.Rows(0)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            '* An error occured
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataRow: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDrGoodsReceivedDetails object filled with data taken from the database for a record selected by its primary keys.
    ''' </summary>
    ''' <returns>clsDrGoodsReceivedDetails object filled with data.</returns>
    Friend Overloads Shared Function GetDataRow(ByVal lngfldGoodsReceivedID As Long, ByVal strfldProductCode As String) As clsDrGoodsReceivedDetails
        GetDataRow = Nothing

        Try
            Dim strSql As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode"

            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the value, giving BigInt for the Long
                    ' and NVarChar for the string. Update sends the product code as VarChar.
                    cmdToExecute.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                    cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dt As clsDtGoodsReceivedDetails = New clsDtGoodsReceivedDetails
                            daAdapter.Fill(dt)
                            ' Both key columns must match, and Nothing is returned when no row has
                            ' this pair of values.
                            If dt.Rows.Count > 0 Then GetDataRow = dt.Rows(0)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            '* An error occured
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataRow: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDtGoodsReceivedDetails object filled with data taken from the database.
    ''' </summary>
    ''' <returns>clsDtGoodsReceivedDetails object filled with data.</returns>
    Friend Shared Function GetDataTable() As clsDtGoodsReceivedDetails
        Try
            Dim strSql As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        ' The table is created inside the Using blocks but is not disposed here.
                        ' The caller receives it and owns it. If Fill fails, the exception is
                        ' wrapped and no table is returned.
                        GetDataTable = New clsDtGoodsReceivedDetails
                        daAdapter.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            '* An error occured
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns a clsDtGoodsReceivedDetails object filled with data taken from the database.
    ''' </summary>
    ''' <returns>clsDtGoodsReceivedDetails object filled with data.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtGoodsReceivedDetails
        Try
            ' The pattern allows only column names, each with an optional ASC or DESC. For
            ' example, "[fldProductCode] DESC, fldGoodsReceivedID" passes, while text holding
            ' quotes, semicolons, dashes or parentheses is rejected before it reaches the SQL.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            Dim strSql As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"
            If strOrderBy IsNot Nothing AndAlso strOrderBy.Trim.Length > 0 Then strSql &= " ORDER BY " & strOrderBy

            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        GetDataTableSort = New clsDtGoodsReceivedDetails
                        daAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            '* An error occured
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns a clsDtGoodsReceivedDetails object filled with data taken from the database.
    ''' </summary>
    ''' <param name="aspParams">Parameters to add to the SQL WHERE clause to limit the data retrieved.</param>
    ''' <returns>clsDtGoodsReceivedDetails object filled with data.</returns>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsReceivedDetails
        Try
            Dim strSql As String
            Dim alWhereClauses As List(Of String) = New List(Of String)

            '* Create SQL statement to retrieve data
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            '* Create SQL where clauses for provided parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            '* Add where clauses to sql statement
            If alWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(alWhereClauses.ToArray, " AND ")

            '* Connect to the database and get the requested record
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        ' An empty table is returned when nothing matches. The caller owns and
                        ' disposes the returned table.
                        GetDataTable = New clsDtGoodsReceivedDetails
                        daAdapter.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            '* An error occured
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns a clsDtGoodsReceivedDetails object filled with data taken from the database.
    ''' </summary>
    ''' <param name="aspParams">Parameters to add to the SQL WHERE clause to limit the data retrieved.</param>
    ''' <returns>clsDtGoodsReceivedDetails object filled with data.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsReceivedDetails
        Try
            Dim strSql As String
            Dim alWhereClauses As List(Of String) = New List(Of String)

            '* Create SQL statement to retrieve data
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            '* Create SQL where clauses for provided parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            '* Add where clauses to sql statement
            If alWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(alWhereClauses.ToArray, " AND ")
            ' The sort text is checked before any connection is opened, so an invalid value fails
            ' without database work. It is appended after the WHERE clause because SQL requires
            ' ORDER BY to come last.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            If strOrderBy IsNot Nothing AndAlso strOrderBy.Trim.Length > 0 Then strSql &= " ORDER BY " & strOrderBy

            '* Connect to the database and get the requested record
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        GetDataTableSort = New clsDtGoodsReceivedDetails
                        daAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            '* An error occured
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns a clsDtGoodsReceivedDetails object filled with data taken from the database.
    ''' </summary>
    ''' <param name="aspParams">Parameters to add to the SQL WHERE clause to limit the data retrieved.</param>
    ''' <returns>clsDtGoodsReceivedDetails object filled with data.</returns>
    ''' <remarks>If any of the parameters is of type string, then use SQL WHERE operator LIKE instead of equality.</remarks>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsReceivedDetails
        Try
            Dim strSql As String
            Dim alWhereClauses As List(Of String) = New List(Of String)

            '* Create SQL statement to retrieve data
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            '* Create SQL where clauses for provided parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only string values switch to LIKE, and wildcards such as "%" or "_" must be part
                ' of the value itself. Non-string values use "=".
                If TypeOf spParam.Value Is String Then
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            '* Add where clauses to sql statement
            If alWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(alWhereClauses.ToArray, " AND ")

            '* Connect to the database and get the requested record
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        GetDataTableLike = New clsDtGoodsReceivedDetails
                        daAdapter.Fill(GetDataTableLike)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            '* An error occured
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDtGoodsReceivedDetails object filled with data taken from the database.
    ''' </summary>
    ''' <param name="aspParams">Parameters to add to the SQL WHERE clause to limit the data retrieved.</param>
    ''' <returns>clsDtGoodsReceivedDetails object filled with data.</returns>
    ''' <remarks>If any of the parameters is of type string, then use SQL WHERE operator LIKE instead of equality.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsReceivedDetails
        Try
            Dim strSql As String
            Dim alWhereClauses As List(Of String) = New List(Of String)

            '* Create SQL statement to retrieve data
            strSql = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails]"

            '* Create SQL where clauses for provided parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only string values switch to LIKE, and wildcards such as "%" or "_" must be part
                ' of the value itself. Non-string values use "=".
                If TypeOf spParam.Value Is String Then
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            '* Add where clauses to sql statement
            If alWhereClauses.Count > 0 Then strSql &= " WHERE " & Join(alWhereClauses.ToArray, " AND ")
            ' The sort text is checked before any connection is opened. ORDER BY must follow the
            ' WHERE clause, so this step has to come after the filters are added.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            If strOrderBy IsNot Nothing AndAlso strOrderBy.Trim.Length > 0 Then strSql &= " ORDER BY " & strOrderBy

            '* Connect to the database and get the requested record
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        GetDataTableLikeSort = New clsDtGoodsReceivedDetails
                        daAdapter.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            '* An error occured
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a clsDtGoodsReceivedDetails object filled with data taken from the database for a record selected by its primary keys.
    ''' </summary>
    ''' <returns>clsDtGoodsReceivedDetails object filled with data.</returns>
    Friend Shared Function GetDataTable(ByVal lngfldGoodsReceivedID As Long, ByVal strfldProductCode As String) As clsDtGoodsReceivedDetails
        Try
            ' Both key columns must match. The table comes back empty, not Nothing, when no row
            ' has this pair of values.
            Dim strSql As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], [fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode"

            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' AddWithValue infers BigInt for the Long and NVarChar for the string.
                    cmdToExecute.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                    cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        GetDataTable = New clsDtGoodsReceivedDetails
                        daAdapter.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            '* An error occured
            Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataTable: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Function
End Class
