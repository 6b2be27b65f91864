Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbPosPaymentsTransaction

    ''' <summary>
    ''' Looks up a single transaction by its TransactionGuid on a connection of its own and returns
    ''' it inside a new clsDsPosPaymentsTransaction.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal guidTransactionGuid As System.Guid) As clsDsPosPaymentsTransaction
        ' *********************************************************************************
        '   GetRecord: Retrieve a single entry from the table
        '
        '   Parameters: guidTransactionGuid - System.Guid
        '   Returns:    Dataset with any records
        '
        '   Notes:
        ' *********************************************************************************
        Try
            ' Define the SQL query (or procedure name) to run
            ' Load the results into a dataset and return
            Dim strSql As String = "" & _
             "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
             " FROM [PosPaymentsTransaction]" & _
             " WHERE [TransactionGuid] = @TransactionGuid"

            ' This overload opens a new connection for each call and needs none from the caller.
            ' The Using block disposes the connection even when the query fails.
            Using scCn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scCn.Open()
                Using scCmd As New SqlClient.SqlCommand(strSql, scCn)
                    ' The timeout is in seconds. A query that runs longer fails with a
                    ' SqlException, which is wrapped below like any other failure.
                    scCmd.CommandTimeout = 30
                    ' Build the parameters (if necessary) & set values
                    scCmd.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        GetRecord = New clsDsPosPaymentsTransaction()
                        ' Rows go into the data set table named "PosPaymentsTransaction", and Fill
                        ' adds that table if the data set does not already hold it. An unknown
                        ' guid gives an empty table, not Nothing.
                        sdaAdapter.Fill(GetRecord, "PosPaymentsTransaction")
                    End Using
                End Using
                ' If an exception is thrown, this line is skipped and the end of the Using block
                ' closes the connection instead.
                scCn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do not log
            Throw
        Catch ex As Exception
            ' Any other failure, including connection and SQL errors, reaches the caller as an
            ' ApplicationException with the original exception as InnerException.
            ' ThreadAbortException is caught first and rethrown as it is, so it is never wrapped
            ' here.
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetRecord: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Filters on any mix of columns. Each parameter becomes an equality test on the column of the
    ''' same name, and all tests must hold.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosPaymentsTransaction
        ' *********************************************************************************
        '   GetRecord: Retrieve entries from the table
        '
        '   Parameters: An array of SqlParameters. The caller must provide the parameter
        '               name, type and value. To prevent injection attacks the parameter
        '               name must be tested in this function by the programmer. This will
        '               enable database optimisation by proper use of "Execute Sql", enables
        '               manipulation and testing of the SQL then it is not allow on live systems.
        '   Returns:    Dataset with any records
        '
        '   Notes:
        ' *********************************************************************************
        Try
            ' Declare function level variables
            Dim strSql As String
            ' With no parameters this list stays empty, no WHERE is appended, and the call returns
            ' every row of the table. Each parameter is joined with AND, so every extra one
            ' narrows the result. Passing the same name twice declares the same variable twice,
            ' which the server rejects.
            Dim ascWhere As New List(Of String)

            ' Build the SQL query
            strSql = "" & _
             "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
             " FROM [PosPaymentsTransaction]"
            ' Append the WHERE conditions
            ' Check each parameter is valid
            For Each spParam As SqlParameter In aspParams
                ' Each name must start with '@' because the same name is used twice: as the
                ' placeholder, and with the '@' removed as the column name. The exception raised
                ' here is caught by the general Catch below and wrapped again, so the caller sees
                ' it as the InnerException of a second ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & spParam.ParameterName)
                End If
                ' The column name is taken from the parameter name, so it must match a column of
                ' PosPaymentsTransaction exactly. For example, "@TransactionRef" gives
                ' "[TransactionRef] = @TransactionRef".
                ascWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next ' Parameter name validation check
            ' Append WHERE Clause
            If ascWhere.Count > 0 Then strSql &= " WHERE " & Join(ascWhere.ToArray, " AND ")

            ' Run the query
            Using scCn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scCn.Open()
                ' The caller's SqlParameter objects are added to this command's collection. A
                ' parameter can belong to only one collection at a time, so the same instances
                ' cannot be passed to a second call. Build new ones for each query.
                Using scCmd As New SqlClient.SqlCommand(strSql, scCn)
                    scCmd.CommandTimeout = 30
                    ' Build the parameters (if necessary) & set values (if needed)
                    scCmd.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        GetRecord = New clsDsPosPaymentsTransaction()
                        sdaAdapter.Fill(GetRecord, "PosPaymentsTransaction")
                    End Using
                End Using
                scCn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do not log
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetRecord: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Follows the same rules as the parameter overload of GetRecord, except that String values are
    ''' matched with LIKE. Non-string values, such as a Guid or an amount, still need an exact
    ''' match.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosPaymentsTransaction
        ' *********************************************************************************
        '   GetRecordLike: Retrieve entries from the table using Like
        '
        '   Parameters: An array of SqlParameters. The caller must provide the parameter
        '               name, type and value. To prevent injection attacks the parameter
        '               name must be tested in this function by the programmer. This will
        '               enable database optimisation by proper use of "Execute Sql", enables
        '               manipulation and testing of the SQL then it is not allow on live systems.
        '   Returns:    Dataset with any records
        '
        '   Notes:
        ' *********************************************************************************
        Try
            ' Declare function level variables
            Dim strSql As String
            Dim ascWhere As New List(Of String)

            ' Build the SQL query
            strSql = "" & _
             "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
             " FROM [PosPaymentsTransaction]"
            ' Append the WHERE conditions
            ' Check each parameter is valid
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & spParam.ParameterName)
                End If
                ' Only a String value is compared with LIKE. Any other type, including DBNull, is
                ' compared with "=". The caller supplies any wildcards, so "%" and "_" in the
                ' value act as patterns. For example, "@TransactionRef" set to "AB%" selects refs
                ' that start with "AB".
                If TypeOf spParam.Value Is String Then
                    ascWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ascWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next ' Parameter name validation check
            ' Append WHERE Clause
            If ascWhere.Count > 0 Then strSql &= " WHERE " & Join(ascWhere.ToArray, " AND ")

            ' Run the query
            Using scCn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scCn.Open()
                Using scCmd As New SqlClient.SqlCommand(strSql, scCn)
                    scCmd.CommandTimeout = 30
                    ' Build the parameters (if necessary) & set values (if needed)
                    scCmd.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        GetRecordLike = New clsDsPosPaymentsTransaction()
                        sdaAdapter.Fill(GetRecordLike, "PosPaymentsTransaction")
                    End Using
                End Using
                scCn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do not log
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetRecord: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' The caller owns scConnection, and this function neither closes nor disposes it. Fill opens a
    ''' closed connection for the call and closes it again, but leaves an already open one open. No
    ''' WHERE or ORDER BY is applied, so the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDrPosPaymentsTransaction
        ' *********************************************************************************
        '   GetDataRow: Retrieve a single entry from the table
        '
        '   Parameters: scConnection - SqlConnection
        '   Returns:    clsDrPosPaymentsTransaction (if any found)
        '
        '   Notes:      
        ' *********************************************************************************
        Try
            ' Declare function level variables
            Dim strSql As String

            ' Define the SQL query (or procedure name) to run
            ' Load the results into a dataset and return
            strSql = "" & _
             "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
             " FROM [PosPaymentsTransaction]"

            ' Run the command
            GetDataRow = Nothing
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
                    ' The returned row stays attached to dtData after this block ends, because
                    ' disposing the table does not remove its rows.
                    Using dtData As New clsDtPosPaymentsTransaction
                        sdaAdapter.Fill(dtData)
                        ' An empty result leaves the return value as Nothing, so callers must test
                        ' for Nothing before using the row.
                        If dtData.Rows.Count > 0 Then
                            ' Return the first row
                            GetDataRow = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do not log
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataRow: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Runs on the caller's connection with exact-match filters built from the parameter names and
    ''' returns the first matching row. It returns Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrPosPaymentsTransaction
        ' *********************************************************************************
        '   GetDataRow: Retrieve a single entry from the table
        '
        '   Parameters: scConnection - A valid SqlClient.SqlConnection
        '               aspParams() - An array of SqlParameters. The caller must provide the parameter
        '                             name, type and value. To prevent injection attacks the parameter
        '                             name must be tested in this function by the programmer. This will
        '                             enable database optimisation by proper use of "Execute Sql",
        '                             enables manipulation and testing of the SQL then it is not allow
        '                             on live systems.
        '   Returns:    clsDrPosPaymentsTransaction (if any found)
        '
        '   Notes:      
        ' *********************************************************************************
        Try
            ' Declare function level variables
            Dim spParam As SqlClient.SqlParameter
            Dim strSql As String
            Dim ascWhere As New List(Of String)

            ' Build the SQL
            strSql = "" & _
             "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
             " FROM [PosPaymentsTransaction]"
            ' Append the WHERE conditions
            ' Check each parameter is valid
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & spParam.ParameterName)
                End If
                ascWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next ' Parameter name validation check
            ' Append WHERE Clause
            If ascWhere.Count > 0 Then strSql &= " WHERE " & Join(ascWhere.ToArray, " AND ")

            ' Run the command
            GetDataRow = Nothing
            ' No ORDER BY is added, so when several rows match, which one is returned depends on
            ' the server.
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                ' Build the parameters (if necessary) & set values (if needed)
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
                    Using dtData As New clsDtPosPaymentsTransaction
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' Return the first row
                            GetDataRow = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do not log
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataRow: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' This is the LIKE form of GetDataRow. String values are patterns, other values must match
    ''' exactly, and only the first matching row is returned.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrPosPaymentsTransaction
        ' *********************************************************************************
        '   GetDataRowLike: Retrieve a single entry from the table using Like
        '
        '   Parameters: scConnection - A valid SqlClient.SqlConnection
        '               aspParams() - An array of SqlParameters. The caller must provide the parameter
        '                             name, type and value. To prevent injection attacks the parameter
        '                             name must be tested in this function by the programmer. This will
        '                             enable database optimisation by proper use of "Execute Sql",
        '                             enables manipulation and testing of the SQL then it is not allow
        '                             on live systems.
        '   Returns:    clsDrPosPaymentsTransaction (if any found)
        '
        '   Notes:      
        ' *********************************************************************************
        Try
            ' Declare function level variables
            Dim spParam As SqlClient.SqlParameter
            Dim strSql As String
            Dim ascWhere As New List(Of String)

            ' Build the SQL
            strSql = "" & _
             "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
             " FROM [PosPaymentsTransaction]"
            ' Append the WHERE conditions
            ' Check each parameter is valid
            For Each spParam In aspParams
                ' An unchecked name is never sent to the server, because the exception stops the
                ' call before the SQL is built or run.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ascWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ascWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next ' Parameter name validation check
            ' Append WHERE Clause
            If ascWhere.Count > 0 Then strSql &= " WHERE " & Join(ascWhere.ToArray, " AND ")

            ' Run the command
            GetDataRowLike = Nothing
            ' No ORDER BY is added, so when a pattern matches several rows, which one is returned
            ' depends on the server.
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                ' Build the parameters (if necessary) & set values (if needed)
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
                    Using dtData As New clsDtPosPaymentsTransaction
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' Return the first row
                            GetDataRowLike = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do not log
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataRow: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Looks up by TransactionGuid on the caller's connection and returns Nothing when no row has
    ''' that key.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal guidTransactionGuid As System.Guid) As clsDrPosPaymentsTransaction
        ' *********************************************************************************
        '   GetDataRow: Retrieve a single entry from the table
        '
        '   Parameters: scConnection - SqlConnection
        '               guidTransactionGuid - System.Guid
        '   Returns:    clsDrPosPaymentsTransaction (if any found)
        '
        '   Notes:      
        ' *********************************************************************************
        Try
            ' Declare function level variables
            Dim strSql As String

            ' Define the SQL query (or procedure name) to run
            ' Load the results into a dataset and return
            strSql = "" & _
             "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
             " FROM [PosPaymentsTransaction]" & _
             " WHERE [TransactionGuid] = @TransactionGuid"

            ' Run the command
            GetDataRow = Nothing
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                ' The guid is sent as a parameter rather than placed in the SQL text, so the
                ' statement text is the same for every key.
                scCmd.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
                    Using dtData As New clsDtPosPaymentsTransaction
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' Return the first row
                            GetDataRow = dtData.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do not log
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataRow: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' No ORDER BY is added, so the row order is not fixed. An empty table returns an empty
    ''' clsDtPosPaymentsTransaction, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtPosPaymentsTransaction
        ' *********************************************************************************
        '   GetDataTable: Retrieve a all records ordered by the primary keys
        '
        '   Parameters: scConnection - SqlConnection
        '   Returns:    dtData - DataTable (if any found)
        '
        '   Notes:
        ' *********************************************************************************
        Try
            ' Declare function level variables
            Dim strSql As String

            ' Define the SQL query (or procedure name) to run
            ' Load the results into a dataset and return
            strSql = "" & _
             "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
             " FROM [PosPaymentsTransaction]"

            ' Run the command
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
                    GetDataTable = New clsDtPosPaymentsTransaction
                    ' The same connection rules apply as in GetDataRow: Fill opens and closes
                    ' scConnection only if it was closed beforehand.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do not log
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' strOrderBy is appended after " ORDER BY " exactly as given, so it must hold only the sort
    ''' list, such as "[TransactionTimestamp] DESC, [TransactionSaleID]". Repeating the keyword
    ''' produces SQL the server rejects, and that reaches the caller as an ApplicationException. An
    ''' empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtPosPaymentsTransaction
        ' *********************************************************************************
        '   GetDataTableSort: Retrieve a all records with specified order bu
        '
        '   Parameters: strOrderBy - String, starting with the order statement
        '               scConnection - SqlConnection
        '   Returns:    dtData - DataTable (if any found)
        '
        '   Notes:
        ' *********************************************************************************
        Try
            ' Declare function level variables
            Dim strSql As String

            ' Define the SQL query (or procedure name) to run
            ' Load the results into a dataset and return
            strSql = "" & _
             "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
             " FROM [PosPaymentsTransaction]" & _
             " ORDER BY " & OrderByTerm(strOrderBy)

            ' Run the command
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
                    GetDataTableSort = New clsDtPosPaymentsTransaction
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do not log
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Uses the same exact-match rules as the parameter overload of GetRecord, but runs on the
    ''' caller's connection and returns only the table. No ORDER BY is added.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtPosPaymentsTransaction
        ' *********************************************************************************
        '   GetDataTable: Retrieve a all records ordered by the primary keys
        '
        '   Parameters: scConnection - SqlConnection
        '               aspParams() - An array of SqlParameters. The caller must provide the parameter
        '                             name, type and value. To prevent injection attacks the parameter
        '                             name must be tested in this function by the programmer. This will
        '                             enable database optimisation by proper use of "Execute Sql",
        '                             enables manipulation and testing of the SQL then it is not allow
        '                             on live systems.
        '   Returns:    dtData - DataTable (if any found)
        '
        '   Notes:
        ' *********************************************************************************
        Try
            ' Declare function level variables
            Dim spParam As SqlClient.SqlParameter
            Dim strSql As String
            Dim ascWhere As New List(Of String)

            ' Build the SQL
            strSql = "" & _
             "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
             " FROM [PosPaymentsTransaction]"
            ' Append the WHERE conditions
            ' Check each parameter is valid
            For Each spParam In aspParams
                ' With no parameters the result is the whole table, exactly as the overload
                ' without parameters returns it.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & spParam.ParameterName)
                End If
                ascWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next ' Parameter name validation check
            ' Append WHERE Clause
            If ascWhere.Count > 0 Then strSql &= " WHERE " & Join(ascWhere.ToArray, " AND ")

            ' Run the command
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                ' Build the parameters (if necessary) & set values (if needed)
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
                    GetDataTable = New clsDtPosPaymentsTransaction
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do not log
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' The WHERE conditions are built first and the ORDER BY is appended last, because SQL requires
    ''' ORDER BY to follow WHERE. strOrderBy follows the same format rule as in the overload without
    ''' parameters.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtPosPaymentsTransaction
        ' *********************************************************************************
        '   GetDataTableSort: Retrieve a all records with specified order bu
        '
        '   Parameters: strOrderBy - String, starting with the order statement
        '               scConnection - SqlConnection
        '               aspParams() - An array of SqlParameters. The caller must provide the parameter
        '                             name, type and value. To prevent injection attacks the parameter
        '                             name must be tested in this function by the programmer. This will
        '                             enable database optimisation by proper use of "Execute Sql",
        '                             enables manipulation and testing of the SQL then it is not allow
        '                             on live systems.
        '   Returns:    dtData - DataTable (if any found)
        '
        '   Notes:
        ' *********************************************************************************
        Try
            ' Declare function level variables
            Dim spParam As SqlClient.SqlParameter
            Dim strSql As String
            Dim ascWhere As New List(Of String)

            ' Build the SQL
            strSql = "" & _
             "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
             " FROM [PosPaymentsTransaction]"
            ' Append the WHERE conditions
            ' Check each parameter is valid
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & spParam.ParameterName)
                End If
                ascWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next ' Parameter name validation check
            ' Append WHERE Clause
            If ascWhere.Count > 0 Then strSql &= " WHERE " & Join(ascWhere.ToArray, " AND ")
            ' Add the order
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Run the command
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                ' Build the parameters (if necessary) & set values (if needed)
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
                    GetDataTableSort = New clsDtPosPaymentsTransaction
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do not log
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' String values are patterns and other values must match exactly. No ORDER BY is added, so the
    ''' row order is not fixed.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtPosPaymentsTransaction
        ' *********************************************************************************
        '   GetDataTableLike: Retrieve a all records ordered by the primary keys using Like
        '
        '   Parameters: scConnection - SqlConnection
        '               aspParams() - An array of SqlParameters. The caller must provide the parameter
        '                             name, type and value. To prevent injection attacks the parameter
        '                             name must be tested in this function by the programmer. This will
        '                             enable database optimisation by proper use of "Execute Sql",
        '                             enables manipulation and testing of the SQL then it is not allow
        '                             on live systems.
        '   Returns:    dtData - DataTable (if any found)
        '
        '   Notes:
        ' *********************************************************************************
        Try
            ' Declare function level variables
            Dim spParam As SqlClient.SqlParameter
            Dim strSql As String
            Dim ascWhere As New List(Of String)

            ' Build the SQL
            strSql = "" & _
             "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
             " FROM [PosPaymentsTransaction]"
            ' Append the WHERE conditions
            ' Check each parameter is valid
            For Each spParam In aspParams
                ' Mixed filters are allowed. For example, a String "@TransactionRef" with "AB%"
                ' and a Guid "@TransactionGuid" give a LIKE test and an equality test joined by
                ' AND.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ascWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ascWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next ' Parameter name validation check
            ' Append WHERE Clause
            If ascWhere.Count > 0 Then strSql &= " WHERE " & Join(ascWhere.ToArray, " AND ")

            ' Run the command
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                ' Build the parameters (if necessary) & set values (if needed)
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
                    GetDataTableLike = New clsDtPosPaymentsTransaction
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do not log
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Combines the filter rules of GetDataTableLike with a caller-supplied sort list in
    ''' strOrderBy. The sort list is appended after any WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtPosPaymentsTransaction
        ' *********************************************************************************
        '   GetDataTableLike: Retrieve a all records ordered by the primary keys using Like
        '
        '   Parameters: scConnection - SqlConnection
        '               aspParams() - An array of SqlParameters. The caller must provide the parameter
        '                             name, type and value. To prevent injection attacks the parameter
        '                             name must be tested in this function by the programmer. This will
        '                             enable database optimisation by proper use of "Execute Sql",
        '                             enables manipulation and testing of the SQL then it is not allow
        '                             on live systems.
        '   Returns:    dtData - DataTable (if any found)
        '
        '   Notes:
        ' *********************************************************************************
        Try
            ' Declare function level variables
            Dim spParam As SqlClient.SqlParameter
            Dim strSql As String
            Dim ascWhere As New List(Of String)

            ' Build the SQL
            strSql = "" & _
             "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded]" & _
             " FROM [PosPaymentsTransaction]"
            ' Append the WHERE conditions
            ' Check each parameter is valid
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ascWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ascWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next ' Parameter name validation check
            ' Append WHERE Clause
            If ascWhere.Count > 0 Then strSql &= " WHERE " & Join(ascWhere.ToArray, " AND ")
            ' Append the order
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Run the command
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                ' Build the parameters (if necessary) & set values (if needed)
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCmd)
                    GetDataTableLikeSort = New clsDtPosPaymentsTransaction
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Do not log
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Function

End Class
