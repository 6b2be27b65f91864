Imports Microsoft.VisualBasic
Imports System
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosPaymentsTransaction

    ''' <summary>
    ''' Gets a PosPaymentsTransaction data table from any number of search parameters provided by the caller.
    ''' </summary>
    ''' <param name="strOrderBy">String containing one or more column names in SQL format to sort the result set.  
    ''' For Example: "[Column1] Desc, [Column2] Asc, [Column3]"</param>
    ''' <param name="aspParams">Parameters to be included in the WHERE portion of the SQL you're executing.  
    ''' For Example: New SqlParameter("@Column1", someValue1), New SqlParameter("@Column2", someValue2)</param>
    ''' <returns>clsDtPosPaymentsTransaction</returns>
    ''' <remarks>Each SqlParameter should correspond to a column in the PosPaymentsTransaction table.  
    ''' All search parameters are ANDed together.  Only searches for exact value matches.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String,
            ByVal ParamArray aspParams As SqlParameter()) As clsDtPosPaymentsTransaction

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim listWhere As New List(Of String)

            ' This column list must stay in step with IsTableColumn and the typed table. Order
            ' does not matter to Fill, which maps columns by name.
            strSql = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], " _
                & "[TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], " _
                & "[TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], " _
                & "[TransactionAmountRounded] " _
                & "FROM [PosPaymentsTransaction]"

            For Each aspParam In aspParams
                ' The parameter name is used verbatim as the placeholder in the SQL text, so it
                ' must carry the "@" that SqlClient binds by. For example "@TransactionRef" yields
                ' "[TransactionRef] = @TransactionRef".
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If
                ' Trim removes every "@" from both ends, so only the bare name is checked against
                ' the column list. A name that is not a column is rejected before it can reach the
                ' SQL text.
                If Not IsTableColumn(aspParam.ParameterName.Trim(New Char() {"@"c})) Then
                    Throw New ApplicationException("Parameter name is not a column of the table. Parameter: " + aspParam.ParameterName)
                End If
                listWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            ' With no parameters, no WHERE clause is added and the whole table is returned.
            If listWhere.Count > 0 Then
                strSql += " WHERE " + Join(listWhere.ToArray, " AND ")
            End If

            ' The sort clause is checked here, before the connection opens, so a bad clause throws
            ' without touching the database.
            strSql += " ORDER BY " + ValidateSortColumns(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    ' Thirty seconds, the same as SqlCommand's default. A query running longer
                    ' fails with a SqlException, which is wrapped below.
                    sqlCommand.CommandTimeout = 30

                    ' A SqlParameter can belong to only one parameter collection at a time.
                    ' Callers should build new parameter objects for each call rather than pass
                    ' ones already used.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        GetDataTableSort = New clsDtPosPaymentsTransaction

                        ' Fill matches result columns to the typed table by name, so the SELECT
                        ' names must match the columns of clsDtPosPaymentsTransaction, or Fill
                        ' adds extra columns. An empty result leaves a table with no rows, not
                        ' Nothing.
                        sqlDataAdapter.Fill(GetDataTableSort)

                    End Using
                End Using
                ' The Using block also closes the connection when an exception is thrown. This
                ' explicit Close runs only on success.
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            ' Rethrown as-is so that a thread abort is not wrapped into the ApplicationException
            ' below.
            Throw

        Catch ex As Exception

            ' The validation exceptions thrown above are inside this Try, so they also arrive
            ' wrapped here, with the original kept as InnerException. The message names
            ' GetDataTable for every data-table overload.
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Gets a PosPaymentsTransaction data table from any number of search parameters provided by the caller.
    ''' </summary>
    ''' <param name="aspParams">Parameters to be included in the WHERE portion of the SQL you're executing.  
    ''' For Example: New SqlParameter("@Column1", someValue1), New SqlParameter("@Column2", someValue2)</param>
    ''' <returns>clsDtPosPaymentsTransaction</returns>
    ''' <remarks>Each SqlParameter should correspond to a column in the PosPaymentsTransaction table.  
    ''' All search parameters are ANDed together.  Searches for exact matches unless the parameter is a String 
    ''' in which case the search uses LIKE with the passed parameter value.</remarks>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams As SqlParameter()) As clsDtPosPaymentsTransaction

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim listWhere As New List(Of String)

            strSql = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], " _
                & "[TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], " _
                & "[TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], " _
                & "[TransactionAmountRounded] " _
                & "FROM [PosPaymentsTransaction]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If
                If Not IsTableColumn(aspParam.ParameterName.Trim(New Char() {"@"c})) Then
                    Throw New ApplicationException("Parameter name is not a column of the table. Parameter: " + aspParam.ParameterName)
                End If
                ' Only a String value switches to LIKE. The caller supplies any % or _ wildcards,
                ' and a string without them matches only equal values. Values of other types,
                ' including DBNull, compare with =. Under SQL Server's default ANSI_NULLS setting,
                ' = against DBNull matches no row.
                If TypeOf aspParam.Value Is String Then
                    listWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    listWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If listWhere.Count > 0 Then
                strSql += " WHERE " + Join(listWhere.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30

                    ' The caller's parameter objects are attached to this command. Each must be a
                    ' new object not held by another command.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        GetDataTableLike = New clsDtPosPaymentsTransaction

                        sqlDataAdapter.Fill(GetDataTableLike)

                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Validation errors from the loop above are wrapped here too. The message names
            ' GetDataTable even for this overload.
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Gets a PosPaymentsTransaction data table from any number of search parameters provided by the caller.
    ''' </summary>
    ''' <param name="strOrderBy">String containing one or more column names in SQL format to sort the result set.  
    ''' For Example: "[Column1] Desc, [Column2] Asc, [Column3]"</param>
    ''' <param name="aspParams">Parameters to be included in the WHERE portion of the SQL you're executing.  
    ''' For Example: New SqlParameter("@Column1", someValue1), New SqlParameter("@Column2", someValue2)</param>
    ''' <returns>clsDtPosPaymentsTransaction</returns>
    ''' <remarks>Each SqlParameter should correspond to a column in the PosPaymentsTransaction table.  
    ''' All search parameters are ANDed together.  Searches for exact matches unless the parameter is a String 
    ''' in which case the search uses LIKE with the passed parameter value.</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String,
            ByVal ParamArray aspParams As SqlParameter()) As clsDtPosPaymentsTransaction

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim listWhere As New List(Of String)

            strSql = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], " _
                & "[TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], " _
                & "[TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], " _
                & "[TransactionAmountRounded] " _
                & "FROM [PosPaymentsTransaction]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If
                If Not IsTableColumn(aspParam.ParameterName.Trim(New Char() {"@"c})) Then
                    Throw New ApplicationException("Parameter name is not a column of the table. Parameter: " + aspParam.ParameterName)
                End If
                ' Same rule as GetDataTableLike: String values use LIKE with caller-supplied
                ' wildcards, and all other values use =.
                If TypeOf aspParam.Value Is String Then
                    listWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    listWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If listWhere.Count > 0 Then
                strSql += " WHERE " + Join(listWhere.ToArray, " AND ")
            End If

            strSql += " ORDER BY " + ValidateSortColumns(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30

                    ' The caller's parameter objects are attached here. Reusing the same objects
                    ' in a later call needs new instances.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        GetDataTableLikeSort = New clsDtPosPaymentsTransaction

                        sqlDataAdapter.Fill(GetDataTableLikeSort)

                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Validation errors for both the parameters and the sort clause are wrapped here, with
            ' the original kept as InnerException.
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Get a PosPaymentsTransaction data table for the specified TransactionGuid.
    ''' </summary>
    ''' <param name="guidTransactionGuid">TransactionGuid as Guid</param>
    ''' <returns>clsDtPosPaymentsTransaction</returns>
    Friend Shared Function GetDataTable(ByVal guidTransactionGuid As Guid) As clsDtPosPaymentsTransaction

        Try

            Dim strSql As String

            strSql = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], " _
                & "[TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], " _
                & "[TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], " _
                & "[TransactionAmountRounded] " _
                & "FROM [PosPaymentsTransaction] " _
                & "WHERE [TransactionGuid] = @TransactionGuid"

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30

                    ' AddWithValue infers a uniqueidentifier parameter from the Guid. When no row
                    ' matches, an empty table is returned rather than Nothing or an error.
                    sqlCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        GetDataTable = New clsDtPosPaymentsTransaction
                        sqlDataAdapter.Fill(GetDataTable)

                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Get a PosPaymentsTransaction data table for the specified TransactionGuid.
    ''' </summary>
    ''' <param name="strOrderBy">String containing one or more column names in SQL format to sort the result set.  
    ''' For Example: "[Column1] Desc, [Column2] Asc, [Column3]"</param>
    ''' <param name="guidTransactionGuid">TransactionGuid as Guid</param>
    ''' <returns>clsDtPosPaymentsTransaction</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidTransactionGuid As Guid) As clsDtPosPaymentsTransaction

        Try

            Dim strSql As String

            ' ValidateSortColumns runs while this string is built, so an invalid sort clause
            ' throws before the connection is opened.
            strSql = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], " _
                & "[TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], " _
                & "[TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], " _
                & "[TransactionAmountRounded] " _
                & "FROM [PosPaymentsTransaction] " _
                & "WHERE [TransactionGuid] = @TransactionGuid " _
                & "ORDER BY " & ValidateSortColumns(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30

                    sqlCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        GetDataTableSort = New clsDtPosPaymentsTransaction
                        sqlDataAdapter.Fill(GetDataTableSort)

                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Gets a PosPaymentsTransaction data set for the entire table.
    ''' </summary>
    ''' <returns>clsDsPosPaymentsTransaction</returns>
    ''' <remarks>If the PosPaymentsTransaction table is empty, the returned data set will be empty</remarks>
    Friend Shared Function GetDataSet() As clsDsPosPaymentsTransaction

        Try

            Dim strSql As String

            strSql = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], " _
                & "[TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], " _
                & "[TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], " _
                & "[TransactionAmountRounded] " _
                & "FROM [PosPaymentsTransaction]"


            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        GetDataSet = New clsDsPosPaymentsTransaction

                        ' The source table name must match the table name inside
                        ' clsDsPosPaymentsTransaction. Otherwise Fill creates a separate untyped
                        ' table in the data set and leaves the typed one empty.
                        sqlDataAdapter.Fill(GetDataSet, "PosPaymentsTransaction")

                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            ' Rethrown unwrapped so that a thread abort keeps its own type.
            Throw

        Catch ex As Exception

            ' The wrapped message names GetDataSet. The original exception is kept as
            ' InnerException.
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Gets a PosPaymentsTransaction data set for the entire table.
    ''' </summary>
    ''' <param name="strOrderBy">String containing one or more column names in SQL format to sort the result set.  
    ''' For Example: "[Column1] Desc, [Column2] Asc, [Column3]"</param>
    ''' <returns>clsDsPosPaymentsTransaction</returns>
    ''' <remarks>If the PosPaymentsTransaction table is empty, the returned data set will be empty</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPosPaymentsTransaction

        Try

            Dim strSql As String

            ' The sort clause is checked while the string is built. An invalid clause throws
            ' before the database is contacted.
            strSql = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], " _
                & "[TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], " _
                & "[TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], " _
                & "[TransactionAmountRounded] " _
                & "FROM [PosPaymentsTransaction] " _
                & "ORDER BY " & ValidateSortColumns(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        GetDataSetSort = New clsDsPosPaymentsTransaction

                        ' The table name must match the typed table in
                        ' clsDsPosPaymentsTransaction, or Fill puts the rows into a new untyped
                        ' table.
                        sqlDataAdapter.Fill(GetDataSetSort, "PosPaymentsTransaction")

                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Gets a PosPaymentsTransaction data set from any number of search parameters provided by the caller.
    ''' </summary>
    ''' <param name="aspParams">Parameters to be included in the WHERE portion of the SQL you're executing.  
    ''' For Example: New SqlParameter("@Column1", someValue1), New SqlParameter("@Column2", someValue2)</param>
    ''' <returns>clsDsPosPaymentsTransaction</returns>
    ''' <remarks>Each SqlParameter should correspond to a column in the PosPaymentsTransaction table.  
    ''' All search parameters are ANDed together.  Only searches for exact value matches.</remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams As SqlParameter()) As clsDsPosPaymentsTransaction

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim listWhere As New List(Of String)

            strSql = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], " _
                & "[TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], " _
                & "[TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], " _
                & "[TransactionAmountRounded] " _
                & "FROM [PosPaymentsTransaction]"

            ' Each name is checked for the leading "@" and against the column list, because the
            ' name itself is written into the SQL text.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If
                If Not IsTableColumn(aspParam.ParameterName.Trim(New Char() {"@"c})) Then
                    Throw New ApplicationException("Parameter name is not a column of the table. Parameter: " + aspParam.ParameterName)
                End If
                ' Always an equality test, even for String values. For example "@TransactionRef"
                ' becomes "[TransactionRef] = @TransactionRef".
                listWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            ' No parameters means no WHERE clause, and every row of the table is returned.
            If listWhere.Count > 0 Then
                strSql += " WHERE " + Join(listWhere.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30

                    ' Each SqlParameter passed in becomes owned by this command's collection, so
                    ' callers should not reuse it in another call.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        GetDataSet = New clsDsPosPaymentsTransaction

                        ' Rows go into the typed table only if this name matches its name inside
                        ' the data set.
                        sqlDataAdapter.Fill(GetDataSet, "PosPaymentsTransaction")

                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Errors from the parameter checks above are caught here as well and wrapped, with the
            ' original kept as InnerException.
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Gets a PosPaymentsTransaction data set from any number of search parameters provided by the caller.
    ''' </summary>
    ''' <param name="strOrderBy">String containing one or more column names in SQL format to sort the result set.  
    ''' For Example: "[Column1] Desc, [Column2] Asc, [Column3]"</param>
    ''' <param name="aspParams">Parameters to be included in the WHERE portion of the SQL you're executing.  
    ''' For Example: New SqlParameter("@Column1", someValue1), New SqlParameter("@Column2", someValue2)</param>
    ''' <returns>clsDsPosPaymentsTransaction</returns>
    ''' <remarks>Each SqlParameter should correspond to a column in the PosPaymentsTransaction table.  
    ''' All search parameters are ANDed together.  Only searches for exact value matches.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String,
            ByVal ParamArray aspParams As SqlParameter()) As clsDsPosPaymentsTransaction

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim listWhere As New List(Of String)

            strSql = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], " _
                & "[TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], " _
                & "[TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], " _
                & "[TransactionAmountRounded] " _
                & "FROM [PosPaymentsTransaction]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If
                If Not IsTableColumn(aspParam.ParameterName.Trim(New Char() {"@"c})) Then
                    Throw New ApplicationException("Parameter name is not a column of the table. Parameter: " + aspParam.ParameterName)
                End If
                listWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            If listWhere.Count > 0 Then
                strSql += " WHERE " + Join(listWhere.ToArray, " AND ")
            End If

            ' The sort text is validated before it is appended, so only column names and ASC or
            ' DESC reach the SQL.
            strSql += " ORDER BY " + ValidateSortColumns(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30

                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        GetDataSetSort = New clsDsPosPaymentsTransaction

                        ' The typed table is filled only if this name matches the table inside
                        ' clsDsPosPaymentsTransaction.
                        sqlDataAdapter.Fill(GetDataSetSort, "PosPaymentsTransaction")

                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Gets a PosPaymentsTransaction data set from any number of search parameters provided by the caller.
    ''' </summary>
    ''' <param name="aspParams">Parameters to be included in the WHERE portion of the SQL you're executing.  
    ''' For Example: New SqlParameter("@Column1", someValue1), New SqlParameter("@Column2", someValue2)</param>
    ''' <returns>clsDsPosPaymentsTransaction</returns>
    ''' <remarks>Each SqlParameter should correspond to a column in the PosPaymentsTransaction table.  
    ''' All search parameters are ANDed together.  Searches for exact matches unless the parameter is a String 
    ''' in which case the search uses LIKE with the passed parameter value.</remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams As SqlParameter()) As clsDsPosPaymentsTransaction

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim listWhere As New List(Of String)

            strSql = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], " _
                & "[TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], " _
                & "[TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], " _
                & "[TransactionAmountRounded] " _
                & "FROM [PosPaymentsTransaction]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If
                If Not IsTableColumn(aspParam.ParameterName.Trim(New Char() {"@"c})) Then
                    Throw New ApplicationException("Parameter name is not a column of the table. Parameter: " + aspParam.ParameterName)
                End If
                ' String values use LIKE with caller-supplied wildcards. All other values,
                ' including DBNull, use =.
                If TypeOf aspParam.Value Is String Then
                    listWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    listWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If listWhere.Count > 0 Then
                strSql += " WHERE " + Join(listWhere.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30

                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        GetDataSetLike = New clsDsPosPaymentsTransaction

                        ' This name must match the typed table inside the data set, or Fill adds
                        ' an untyped table.
                        sqlDataAdapter.Fill(GetDataSetLike, "PosPaymentsTransaction")

                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Gets a PosPaymentsTransaction data set from any number of search parameters provided by the caller.
    ''' </summary>
    ''' <param name="strOrderBy">String containing one or more column names in SQL format to sort the result set.  
    ''' For Example: "[Column1] Desc, [Column2] Asc, [Column3]"</param>
    ''' <param name="aspParams">Parameters to be included in the WHERE portion of the SQL you're executing.  
    ''' For Example: New SqlParameter("@Column1", someValue1), New SqlParameter("@Column2", someValue2)</param>
    ''' <returns>clsDsPosPaymentsTransaction</returns>
    ''' <remarks>Each SqlParameter should correspond to a column in the PosPaymentsTransaction table.  
    ''' All search parameters are ANDed together.  Searches for exact matches unless the parameter is a String 
    ''' in which case the search uses LIKE with the passed parameter value.</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String,
            ByVal ParamArray aspParams As SqlParameter()) As clsDsPosPaymentsTransaction

        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim listWhere As New List(Of String)

            strSql = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], " _
                & "[TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], " _
                & "[TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], " _
                & "[TransactionAmountRounded] " _
                & "FROM [PosPaymentsTransaction]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspParam.ParameterName)
                End If
                If Not IsTableColumn(aspParam.ParameterName.Trim(New Char() {"@"c})) Then
                    Throw New ApplicationException("Parameter name is not a column of the table. Parameter: " + aspParam.ParameterName)
                End If
                ' String values use LIKE with caller-supplied wildcards. All other values use =.
                If TypeOf aspParam.Value Is String Then
                    listWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    listWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If listWhere.Count > 0 Then
                strSql += " WHERE " + Join(listWhere.ToArray, " AND ")
            End If

            ' The sort text is validated before being appended. A null or empty clause becomes a
            ' term that leaves the rows unsorted.
            strSql += " ORDER BY " + ValidateSortColumns(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30

                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        GetDataSetLikeSort = New clsDsPosPaymentsTransaction

                        ' The same table-name rule applies: Fill targets the table with this name
                        ' inside the data set.
                        sqlDataAdapter.Fill(GetDataSetLikeSort, "PosPaymentsTransaction")

                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Get a PosPaymentsTransaction data set for the specified TransactionGuid.
    ''' </summary>
    ''' <param name="guidTransactionGuid">TransactionGuid as Guid</param>
    ''' <returns>clsDsPosPaymentsTransaction</returns>
    Friend Shared Function GetDataSet(ByVal guidTransactionGuid As Guid) As clsDsPosPaymentsTransaction

        Try

            Dim strSql As String

            strSql = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], " _
                & "[TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], " _
                & "[TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], " _
                & "[TransactionAmountRounded] " _
                & "FROM [PosPaymentsTransaction] " _
                & "WHERE [TransactionGuid] = @TransactionGuid"

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30

                    ' When no row matches, the data set's table stays empty. Neither Nothing nor
                    ' an error is returned.
                    sqlCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        GetDataSet = New clsDsPosPaymentsTransaction
                        sqlDataAdapter.Fill(GetDataSet, "PosPaymentsTransaction")

                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Get a PosPaymentsTransaction data set for the specified TransactionGuid.
    ''' </summary>
    ''' <param name="strOrderBy">String containing one or more column names in SQL format to sort the result set.  
    ''' For Example: "[Column1] Desc, [Column2] Asc, [Column3]"</param>
    ''' <param name="guidTransactionGuid">TransactionGuid as Guid</param>
    ''' <returns>clsDsPosPaymentsTransaction</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidTransactionGuid As Guid) As clsDsPosPaymentsTransaction

        Try

            Dim strSql As String

            ' The sort clause is checked while the string is built, before any connection is
            ' opened.
            strSql = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], " _
                & "[TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], " _
                & "[TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], " _
                & "[TransactionAmountRounded] " _
                & "FROM [PosPaymentsTransaction] " _
                & "WHERE [TransactionGuid] = @TransactionGuid " _
                & "ORDER BY " & ValidateSortColumns(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSql, sqlConnection)

                    sqlCommand.CommandTimeout = 30

                    sqlCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        GetDataSetSort = New clsDsPosPaymentsTransaction
                        ' Rows go into the typed table only if this name matches the table inside
                        ' the data set.
                        sqlDataAdapter.Fill(GetDataSetSort, "PosPaymentsTransaction")

                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Tells whether the name is one of the columns of the PosPaymentsTransaction table.
    ''' </summary>
    Private Shared Function IsTableColumn(ByVal strColumn As String) As Boolean

        ' These names must match the SELECT lists and the table exactly, including spelling. A
        ' name that passes here is placed straight into the WHERE and ORDER BY text.
        Dim astrColumns As String() = {"TransactionGuid", "TransactionSaleID", "TransactionPaymentID", "TransactionAmount",
            "TransactionAmount2", "TransactonReceipt", "TransactionRef", "TransactionAuthNo",
            "TransactionTimestamp", "TransactionReversed", "TransactionReversal", "TransactionReversalOf",
            "TransactionAmountRounded"}

        For Each strName As String In astrColumns
            ' Matching ignores case, so a parameter or sort name in any letter case is accepted
            ' here.
            If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Checks that a sort clause only holds table columns, each optionally followed by Asc or Desc.
    ''' </summary>
    Private Shared Function ValidateSortColumns(ByVal strOrderBy As String) As String

        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then
            Return "(SELECT NULL)"
        End If

        ' The caller's own text is returned and spliced into the SQL after ORDER BY, so every
        ' comma-separated part must pass these checks. For example "[TransactionTimestamp] Desc,
        ' TransactionRef" passes, while "TransactionRef Desc Asc" (three words) or a name missing
        ' from the column list throws.
        For Each strPart As String In strOrderBy.Split(","c)
            ' Any run of spaces, tabs or line breaks separates words, so "TransactionRef   DESC"
            ' counts as two words. An empty part, such as the one after a trailing comma, gives
            ' zero words and fails.
            Dim astrWords As String() = strPart.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' Each part must be a column name on its own, or a column name followed by exactly one
            ' direction word.
            Dim blnValid As Boolean = astrWords.Length >= 1 AndAlso astrWords.Length <= 2

            If blnValid Then
                ' Brackets are stripped only for the column lookup. The bracketed form still goes
                ' into the SQL as the caller wrote it.
                blnValid = IsTableColumn(astrWords(0).TrimStart("["c).TrimEnd("]"c))
            End If

            If blnValid AndAlso astrWords.Length = 2 Then
                ' The direction must be the whole word ASC or DESC, in any letter case. Any other
                ' second word makes the part invalid.
                blnValid = String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) _
                    OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)
            End If

            If Not blnValid Then
                Throw New ApplicationException("Invalid sort column: " & strPart)
            End If
        Next

        ' The original string is returned, not a rebuilt clause, so its spacing and brackets reach
        ' the SQL exactly as passed.
        Return strOrderBy

    End Function

End Class
