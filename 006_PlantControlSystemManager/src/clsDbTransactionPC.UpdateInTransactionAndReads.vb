Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbTransactionPC

#Region "Public Methods"
    '===================================================================================================
    '   CLASS:      clsDbTransactionPC
    '   METHOD:     Update
    '   PURPOSE:    Default method that updates a single record in a database table based on the database table key. 
    '   NOTES:      1. The fields to be updated are passed in as SqlClient parameters (@FieldName, @Value, etc).
    '
    '   ARGS:       scConnection                - SqlConnection object containing an active connection to 
    '                                           the database server.
    '               stTransaction               - Transaction object used to synchronize with other
    '                                           updates during a transaction.
    '               strfldTransactionPC         - The value required to locate and update the record.
    '               aspParams                   - Zero or more items listing the fields to be updated 
    '                                           and their values, expressed as SqlClient parameters.
    '
    '   RETURNS:    N/A
    '===================================================================================================
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                        ByVal stTransaction As SqlTransaction, _
                        ByVal strfldTransactionPC As String, _
                        ByVal ParamArray aspParams() As SqlParameter)
        ' The caller owns the connection and the transaction. This method never opens, closes,
        ' commits or rolls back either one. The command is bound to stTransaction because
        ' SqlClient will not run a command without it on a connection that has a pending local
        ' transaction.
        Dim alSetFields As New List(Of String)
        Try
            '   set the SQL statement
            For Each sp As SqlParameter In aspParams
                ' The name is used unchanged as the placeholder in the SQL text. Without the
                ' leading "@", the generated text would compare the column with an identifier
                ' instead of a parameter.
                If sp.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The parameter name becomes both the column name (without its leading "@") and
                ' the placeholder. Each name must therefore be exactly a column of TransactionPC.
                ' For example, "@fldTransactionPCActive" yields "[fldTransactionPCActive] =
                ' @fldTransactionPCActive".
                alSetFields.Add("[" & sp.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next
            ' With no parameters the SET list is empty. The server then rejects the statement, and
            ' the error reaches the caller as an ApplicationException.
            Dim strSQL As String = "UPDATE [TransactionPC] SET " & String.Join(", ", alSetFields.ToArray())
            strSQL += " WHERE [fldTransactionPC] = @fldTransactionPC"
            '   execute the SQL statement to update with parameterized values
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The 30-second value is the same as the SqlCommand default. It is set explicitly
                ' in every method of this class.
                cmCommand.CommandTimeout = 30
                ' The key is added before the caller's parameters and is sent as VarChar. The key
                ' lookups in this class use AddWithValue, which sends a String as NVarChar. A key
                ' of Nothing leaves the parameter without a value, so the statement fails with a
                ' missing-parameter error.
                cmCommand.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = strfldTransactionPC
                ' A SqlParameter can belong to only one parameter collection. The objects in
                ' aspParams therefore cannot be passed to a second call, and callers must build
                ' new ones each time.
                cmCommand.Parameters.AddRange(aspParams)
                ' The affected-row count is ignored, so a key that matches no record completes
                ' without any error.
                cmCommand.ExecuteNonQuery()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.Update: Error updating record in table ""TransactionPC"": " & Ex.Message, Ex)
        End Try
    End Sub

#End Region

#Region "Get Data Row Methods"
    '===================================================================================================
    '   CLASS:      clsDbTransactionPC
    '   METHOD:     GetDataRow
    '   PURPOSE:    Retrieve a single record from the database table.
    '   NOTES:      
    '
    '   ARGS:       N/A
    '
    '   RETURNS:    A clsDrTransactionPC containing the data.
    '===================================================================================================
    Friend Shared Function GetDataRow() As clsDrTransactionPC
        Dim drTransactionPC As clsDrTransactionPC = Nothing
        Try
            ' There is no WHERE clause here. The method returns the first row of the whole table,
            ' in whatever order the server delivers it, or Nothing when the table is empty.
            Dim strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"
            Using cnConnect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtTransactionPC As New clsDtTransactionPC
                            daAdapter.Fill(dtTransactionPC)
                            If dtTransactionPC.Rows.Count > 0 Then
                                ' DirectCast relies on clsDtTransactionPC creating its rows as
                                ' clsDrTransactionPC. Any other row type throws
                                ' InvalidCastException, which the catch below wraps.
                                drTransactionPC = DirectCast(dtTransactionPC.Rows(0), clsDrTransactionPC)
                            End If
                        End Using
                    End Using
                End Using
                cnConnect.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataRow: Error retrieving data from table ""TransactionPC"": " & Ex.Message, Ex)
        End Try
        Return drTransactionPC
    End Function

    '===================================================================================================
    '   CLASS:      clsDbTransactionPC
    '   METHOD:     GetDataRow
    '   PURPOSE:    Retrieve a single record from the database table.
    '   NOTES:      The criteria are passed in as SqlClient parameters (@FieldName) and compared
    '				with the "=" operator.
    '
    '   ARGS:       aspParams   - Zero or more criteria, expressed as SqlClient parameters.
    '
    '   RETURNS:    A clsDrTransactionPC containing the data.
    '===================================================================================================
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrTransactionPC
        Dim drTransactionPC As clsDrTransactionPC = Nothing
        Try
            Dim alWhere As New List(Of String), strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"
            '   SQL WHERE clause
            For	Each	spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name, where Update removes only the
                ' leading one.
                alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If	alWhere.Count > 0	Then
                ' Criteria are combined with AND. For example, @fldTransactionPCActive and
                ' @fldTransactionPCName give "WHERE [fldTransactionPCActive] =
                ' @fldTransactionPCActive AND [fldTransactionPCName] = @fldTransactionPCName".
                ' With no criteria there is no WHERE, and the first row of the whole table is
                ' returned.
                strSQL = strSQL & " WHERE " & Join(alWhere.ToArray, " AND ")
            End If
            Using cnConnect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    cmCommand.CommandTimeout = 30
                    ' A DBNull value compared with "=" matches no rows under SQL Server's default
                    ' ANSI_NULLS setting.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtTransactionPC As New clsDtTransactionPC
                            daAdapter.Fill(dtTransactionPC)
                            If dtTransactionPC.Rows.Count > 0 Then
                                ' Only the first matching row is kept, and without ORDER BY which
                                ' row that is depends on the server. When nothing matches, Nothing
                                ' is returned.
                                drTransactionPC = DirectCast(dtTransactionPC.Rows(0), clsDrTransactionPC)
                            End If
                        End Using
                    End Using
                End Using
                cnConnect.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataRow: Error retrieving data from table ""TransactionPC"": " & Ex.Message, Ex)
        End Try
        Return drTransactionPC
    End Function

    '===================================================================================================
    '   CLASS:      clsDbTransactionPC
    '   METHOD:     GetDataRowLike
    '   PURPOSE:    Retrieve a single record from the database table .
    '   NOTES:      The "LIKE" operator is used instead of "=" for string comparisons.
    '
    '   ARGS:       aspParams   - Zero or more criteria, expressed as SqlClient parameters.
    '
    '   RETURNS:    A clsDrTransactionPC containing the data.
    '===================================================================================================
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrTransactionPC
        Dim drTransactionPC As clsDrTransactionPC = Nothing
        Try
            Dim alWhere As New List(Of String), strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"
            For	Each	spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice of LIKE depends on the runtime type of Value, not on SqlDbType. Only
                ' a String value gets LIKE. A Value of Nothing, DBNull or any other type is
                ' compared with "=". LIKE treats %, _ and [ in the value as wildcards, so callers
                ' add % themselves. A string without wildcards matches much as "=" would.
                If TypeOf (spParam.Value) Is String Then
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If	alWhere.Count > 0	Then
                ' With no criteria there is no WHERE, and the first row of the whole table is
                ' returned.
                strSQL = strSQL & " WHERE " & Join(alWhere.ToArray(), " AND ")
            End If
            Using cnConnect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtTransactionPC As New clsDtTransactionPC
                            daAdapter.Fill(dtTransactionPC)
                            If dtTransactionPC.Rows.Count > 0 Then
                                drTransactionPC = DirectCast(dtTransactionPC.Rows(0), clsDrTransactionPC)
                            End If
                        End Using
                    End Using
                End Using
                cnConnect.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataRow: Error retrieving data from table ""TransactionPC"": " & Ex.Message, Ex)
        End Try
        Return drTransactionPC
    End Function

    '===================================================================================================
    '   CLASS:      clsDbTransactionPC
    '   METHOD:     GetDataRow
    '   PURPOSE:    Retrieve a single record from the database table by the table primary key. 
    '   NOTES:      
    '
    '   ARGS:       strfldTransactionPC - The value required to locate the record.
    '
    '   RETURNS:    A clsDrTransactionPC containing the data.
    '===================================================================================================
    Friend Shared Function GetDataRow(ByVal strfldTransactionPC As String) As clsDrTransactionPC
        Dim drTransactionPC As clsDrTransactionPC = Nothing
        Try
            Dim strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC] WHERE [fldTransactionPC] = @fldTransactionPC"
            Using cnConnect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    cmCommand.CommandTimeout = 30
                    ' AddWithValue sends a String as NVarChar. A key of Nothing leaves the
                    ' parameter without a value, so the query fails and the error is wrapped as an
                    ' ApplicationException.
                    cmCommand.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dtTransactionPC As New clsDtTransactionPC
                            daAdapter.Fill(dtTransactionPC)
                            If dtTransactionPC.Rows.Count > 0 Then
                                drTransactionPC = DirectCast(dtTransactionPC.Rows(0), clsDrTransactionPC)
                            End If
                        End Using
                    End Using
                End Using
                cnConnect.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataRow: Error retrieving data from table ""TransactionPC"": " & Ex.Message, Ex)
        End Try
        Return drTransactionPC
    End Function

#End Region

#Region "Get Data Table Methods"
    '===================================================================================================
    '   CLASS:      clsDbTransactionPC
    '   METHOD:     GetDataTable
    '   PURPOSE:    Retrieve a data table from the database table containing zero or more records 
    '               from the database table 
    '   NOTES:      All records are returned.
    '
    '   ARGS:       N/A
    '
    '   RETURNS:    A clsDtTransactionPC object containing the data.
    '===================================================================================================
    Friend Shared Function GetDataTable() As clsDtTransactionPC
        ' When nothing matches, the result is an empty table, not Nothing. The caller owns the
        ' returned table and is responsible for disposing it.
        Dim dtTransactionPC As clsDtTransactionPC
        Try
            Dim strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"
            Using cnConnect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        ' The table is created inside the Try block. If Fill fails, the exception
                        ' replaces the return, so a partly filled table never reaches the caller.
                        dtTransactionPC = New clsDtTransactionPC
                        daAdapter.Fill(dtTransactionPC)
                    End Using
                End Using
                cnConnect.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data from table ""TransactionPC"": " & Ex.Message, Ex)
        End Try
        Return dtTransactionPC
    End Function

    '===================================================================================================
    '   CLASS:      clsDbTransactionPC
    '   METHOD:     GetDataTableSort
    '   PURPOSE:    Retrieve a data table from the database table containing zero or more records 
    '               from the database table 
    '   NOTES:      All records are returned.
    '
    '   ARGS:       strOrderBy  - Sort sequence, i.e. "[fldTransactionPC]".
    '
    '   RETURNS:    A clsDtTransactionPC object containing the data.
    '===================================================================================================
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtTransactionPC
        Dim dtTransactionPC As clsDtTransactionPC
        Try
            ' CheckOrderBy runs while the SQL is being built, before any connection opens. Its
            ' ApplicationException is caught below and wrapped in a second one.
            Dim strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC] ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnConnect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtTransactionPC = New clsDtTransactionPC
                        daAdapter.Fill(dtTransactionPC)
                    End Using
                End Using
                cnConnect.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data from table ""TransactionPC"": " & Ex.Message, Ex)
        End Try
        Return dtTransactionPC
    End Function

    '===================================================================================================
    '   CLASS:      clsDbTransactionPC
    '   METHOD:     GetDataTable
    '   PURPOSE:    Retrieve a data table from the database table containing zero or more records 
    '               filtered by one or more criteria. 
    '   NOTES:      The criteria are passed in as SqlClient parameters (@FieldName) and compared
    '				with the "=" operator.
    '
    '   ARGS:       aspParams   - Zero or more criteria, expressed as SqlClient parameters.
    '
    '   RETURNS:    A clsDtTransactionPC object containing the data.
    '===================================================================================================
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtTransactionPC
        Dim dtTransactionPC As clsDtTransactionPC
        Try
            Dim alWhere As New List(Of String), strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"
            For	Each	spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If	alWhere.Count > 0	Then
                ' Criteria are combined with AND. With no criteria every record is returned.
                strSQL = strSQL & " WHERE " & Join(alWhere.ToArray(), " AND ")
            End If
            Using cnConnect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    cmCommand.CommandTimeout = 30
                    ' The caller's parameter objects are attached to this command, so each one can
                    ' be used in only one call.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtTransactionPC = New clsDtTransactionPC
                        daAdapter.Fill(dtTransactionPC)
                    End Using
                End Using
                cnConnect.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data from table ""TransactionPC"": " & Ex.Message, Ex)
        End Try
        Return dtTransactionPC
    End Function

    '===================================================================================================
    '   CLASS:      clsDbTransactionPC
    '   METHOD:     GetDataTableSort
    '   PURPOSE:    Retrieve a data table from the database table containing zero or more records 
    '               filtered by one or more criteria. 
    '   NOTES:      The criteria are passed in as SqlClient parameters (@FieldName) and compared
    '				with the "=" operator.
    '
    '   ARGS:       strOrderBy  - Sort sequence, i.e. "[fldTransactionPC]".
    '               aspParams   - Zero or more criteria, expressed as SqlClient parameters.
    '
    '   RETURNS:    A clsDtTransactionPC object containing the data.
    '===================================================================================================
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtTransactionPC
        Dim dtTransactionPC As clsDtTransactionPC
        Try
            Dim alWhere As New List(Of String), strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"
            For	Each	spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If	alWhere.Count > 0	Then
                strSQL = strSQL & " WHERE " & Join(alWhere.ToArray(), " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so it is appended only after all criteria are
            ' joined.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnConnect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtTransactionPC = New clsDtTransactionPC
                        daAdapter.Fill(dtTransactionPC)
                    End Using
                End Using
                cnConnect.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data from table ""TransactionPC"": " & Ex.Message, Ex)
        End Try
        Return dtTransactionPC
    End Function

    '===================================================================================================
    '   CLASS:      clsDbTransactionPC
    '   METHOD:     GetDataTableLike
    '   PURPOSE:    Retrieve a data table from the database table containing zero or more records 
    '               filtered by one or more criteria. 
    '   NOTES:      The "LIKE" operator is used instead of "=" for string comparisons.
    '
    '   ARGS:       aspParams   - Zero or more criteria, expressed as SqlClient parameters.
    '
    '   RETURNS:    A clsDtTransactionPC object containing the data.
    '===================================================================================================
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtTransactionPC
        Dim dtTransactionPC As clsDtTransactionPC
        Try
            Dim alWhere As New List(Of String), strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"
            For	Each	spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same rule as GetDataRowLike: only a String Value is compared with LIKE, and its
                ' %, _ and [ characters act as wildcards.
                If TypeOf (spParam.Value) Is String Then
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If	alWhere.Count > 0	Then
                ' Criteria are combined with AND. With no criteria every record is returned.
                strSQL = strSQL & " WHERE " & Join(alWhere.ToArray(), " AND ")
            End If
            Using cnConnect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtTransactionPC = New clsDtTransactionPC
                        daAdapter.Fill(dtTransactionPC)
                    End Using
                End Using
                cnConnect.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data from table ""TransactionPC"": " & Ex.Message, Ex)
        End Try
        Return dtTransactionPC
    End Function

    '===================================================================================================
    '   CLASS:      clsDbTransactionPC
    '   METHOD:     GetDataTableLikeSort
    '   PURPOSE:    Retrieve a data table from the database table containing zero or more records 
    '               filtered by one or more criteria. 
    '   NOTES:      The "LIKE" operator is used instead of "=" for string comparisons.
    '
    '   ARGS:       strOrderBy  - Sort sequence, i.e. "[fldTransactionPC]".
    '               aspParams   - Zero or more criteria, expressed as SqlClient parameters.
    '
    '   RETURNS:    A clsDtTransactionPC object containing the data.
    '===================================================================================================
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtTransactionPC
        Dim dtTransactionPC As clsDtTransactionPC
        Try
            Dim alWhere As New List(Of String), strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"
            For	Each	spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same rule as GetDataRowLike: only a String Value is compared with LIKE, and
                ' every other value uses "=".
                If TypeOf (spParam.Value) Is String Then
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If	alWhere.Count > 0	Then
                strSQL = strSQL & " WHERE " & Join(alWhere.ToArray(), " AND ")
            End If
            ' The sort is validated and appended after the WHERE clause. An invalid sort throws
            ' before any connection is opened.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnConnect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtTransactionPC = New clsDtTransactionPC
                        daAdapter.Fill(dtTransactionPC)
                    End Using
                End Using
                cnConnect.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data from table ""TransactionPC"": " & Ex.Message, Ex)
        End Try
        Return dtTransactionPC
    End Function

    '===================================================================================================
    '   CLASS:      clsDbTransactionPC
    '   METHOD:     GetDataTable
    '   PURPOSE:    Retrieve a data table from the database table containing zero or more records 
    '               filtered by the table primary key. 
    '   NOTES:      
    '
    '   ARGS:       strfldTransactionPC - The value required to filter on.
    '
    '   RETURNS:    A clsDtTransactionPC object containing the data.
    '===================================================================================================
    Friend Shared Function GetDataTable(ByVal strfldTransactionPC As String) As clsDtTransactionPC
        Dim dtTransactionPC As clsDtTransactionPC
        Try
            Dim strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC] WHERE [fldTransactionPC] = @fldTransactionPC"
            Using cnConnect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtTransactionPC = New clsDtTransactionPC
                        daAdapter.Fill(dtTransactionPC)
                    End Using
                End Using
                cnConnect.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data from table ""TransactionPC"": " & Ex.Message, Ex)
        End Try
        Return dtTransactionPC
    End Function

	'===================================================================================================
    '   CLASS:      clsDbTransactionPC
    '   METHOD:     GetDataTableSort
    '   PURPOSE:    Retrieve a data table from the database table containing zero or more records 
    '               filtered by the table primary key with sort sequence specified.
    '   NOTES:      
    '
    '   ARGS:       strOrderBy          - Sort sequence, i.e. "[fldTransactionPC]".
    '               strfldTransactionPC - The value required to filter on.
    '
    '   RETURNS:    A clsDtTransactionPC object containing the data.
    '===================================================================================================
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal strfldTransactionPC As String) As clsDtTransactionPC
        Dim dtTransactionPC As clsDtTransactionPC
        Try
            ' The key filter comes before ORDER BY. The sort text is checked before the connection
            ' opens.
            Dim strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC] WHERE [fldTransactionPC] = @fldTransactionPC ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnConnect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    cmCommand.CommandTimeout = 30
                    ' A key of Nothing leaves the parameter without a value, so the query fails
                    ' and the error is wrapped as an ApplicationException.
                    cmCommand.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtTransactionPC = New clsDtTransactionPC
                        daAdapter.Fill(dtTransactionPC)
                    End Using
                End Using
                cnConnect.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data from table ""TransactionPC"": " & Ex.Message, Ex)
        End Try
        Return dtTransactionPC
    End Function


#End Region

#Region "Get Data Set Methods"
    '===================================================================================================
    '   CLASS:      clsDbTransactionPC
    '   METHOD:     GetDataSet
    '   PURPOSE:    Retrieve a data set from the database table containing zero or more records 
    '               from the database table 
    '   NOTES:      All records are returned.
    '
    '   ARGS:       N/A
    '
    '   RETURNS:    A clsDsTransactionPC object containing the data.
    '===================================================================================================
    Friend Shared Function GetDataSet() As clsDsTransactionPC
        Dim dsTransactionPC As clsDsTransactionPC
        Try
            Dim strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC]"
            Using cnConnect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dsTransactionPC = New clsDsTransactionPC
                        ' Fill with the name "TransactionPC" loads rows into the set's table of
                        ' that name. If the set has no such table, Fill creates one.
                        daAdapter.Fill(dsTransactionPC, "TransactionPC")
                    End Using
                End Using
                cnConnect.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: Error retrieving data from table ""TransactionPC"": " & Ex.Message, Ex)
        End Try
        Return dsTransactionPC
    End Function

    '===================================================================================================
    '   CLASS:      clsDbTransactionPC
    '   METHOD:     GetDataSetSort
    '   PURPOSE:    Retrieve a data set from the database table containing zero or more records 
    '               from the database table, sorted by a specified sort sequence. 
    '   NOTES:      All records are returned.
    '
    '   ARGS:       strOrderBy  - Sort sequence, i.e. "[fldTransactionPC]".
    '
    '   RETURNS:    A clsDsTransactionPC object containing the data.
    '===================================================================================================
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsTransactionPC
        Dim dsTransactionPC As clsDsTransactionPC
        Try
            ' An invalid sort sequence throws from CheckOrderBy before the connection is opened,
            ' and the catch below wraps it again.
            Dim strSQL As String = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC] FROM [TransactionPC] ORDER BY " & CheckOrderBy(strOrderBy)
            Using cnConnect As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnect.Open()
                Using cmCommand As New SqlCommand(strSQL, cnConnect)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dsTransactionPC = New clsDsTransactionPC
                        daAdapter.Fill(dsTransactionPC, "TransactionPC")
                    End Using
                End Using
                cnConnect.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbTransactionPC.GetDataSet: Error retrieving data from table ""TransactionPC"": " & Ex.Message, Ex)
        End Try
        Return dsTransactionPC
    End Function

#End Region

#Region "Shared Methods"
    '===================================================================================================
    '   CLASS:      clsDbTransactionPC
    '   METHOD:     CheckOrderBy
    '   PURPOSE:    Verify that a sort sequence names only columns of the table, each optionally
    '               followed by ASC or DESC.
    '
    '   ARGS:       strOrderBy  - Sort sequence, i.e. "[fldTransactionPC]".
    '
    '   RETURNS:    The unchanged sort sequence.
    '===================================================================================================
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' One sort item is an optional "TransactionPC." qualifier, then one of the four column
        ' names with optional brackets, then an optional ASC or DESC, with whitespace allowed
        ' around it. For example, "[fldTransactionPCName] DESC, TransactionPC.fldTransactionPC"
        ' passes, while "fldTransactionPCName; x" and "1" fail. Matching ignores case, so "asc"
        ' and "FLDTRANSACTIONPC" are accepted.
        Dim strItem As String = "\s*(\[?TransactionPC\]?\.)?\[?(fldTransactionPC|fldTransactionPCName|fldTransactionPCActive|fldTransactionPCIsRequestPC)\]?(\s+(ASC|DESC))?\s*"
        ' The pattern is anchored with "^" and "\z", so the whole string must be a comma-separated
        ' list of column items. "\z" is used rather than "$" so that a trailing newline cannot
        ' pass. Nothing and the empty string both throw, because at least one item is required. A
        ' Nothing value is checked first so that Regex.IsMatch is never given Nothing.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^" & strItem & "(," & strItem & ")*\z", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort sequence: " & strOrderBy)
        End If
        ' The text is returned exactly as given, not normalized. Every Sort method inserts it
        ' verbatim after ORDER BY, so it must always pass through this check first.
        Return strOrderBy
    End Function
#End Region

End Class
