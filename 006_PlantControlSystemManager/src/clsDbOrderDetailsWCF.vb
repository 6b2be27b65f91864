Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOrderDetails

#Region " WCF Methods "

#Region "Fill"

    ' ********************************************************************************
    ''' <summary>
    ''' Fills a DataSet with records from the OrderDetails table
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill; any existing OrderDetails table will be emptied</param>
    ''' <param name="scConnection">Sql connection to select with</param>
    ''' <param name="stTransaction">Sql transaction to select under</param>
    ''' <param name="strOrderBy">"ORDER BY" clause to sort data</param>
    ''' <param name="aspParams">Criteria to select by</param>
    ''' <remarks>
    ''' This method may throw exceptions; any caller should be ready to trap and handle them. The
    ''' error message, if any, is found in the exception object's Message property. (Trapping the
    ''' generic Exception type is preferred.)
    ''' </remarks>
    ' ********************************************************************************
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' wrap the entire operation in a try/catch
        Try
            ' create the sql
            Dim strSql As String = _
                    "SELECT " & _
                        "[fldOrderID], " & _
                        "[fldProductCode], " & _
                        "[fldOrderDetailsUnitPrice], " & _
                        "[fldOrderDetailsQTYOrdered], " & _
                        "[fldOrderDetailsQTYReceived], " & _
                        "[fldOrderDetailsItemNote], " & _
                        "[fldOrderDetailsQTYWeightOrdered], " & _
                        "[fldOrderDetailsQTYWeightReceived], " & _
                        "[fldOrderDetailsQTY], " & _
                        "[fldOrderDetailsItemType], " & _
                        "[fldOrderDetailsItemWeightBase], " & _
                        "[fldOrderDetailsItemPicked], " & _
                        "[fldOrderDetailsItemTax] " & _
                        "FROM [OrderDetails]"

            ' add the where clause
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                ' The column name is taken from the parameter name, so the "@" is needed for
                ' the placeholder to bind. For example, "@fldOrderID" yields [fldOrderID] =
                ' @fldOrderID. Checking here throws before any parameter is attached to a
                ' command.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name. What remains must be a column
                ' of OrderDetails, or the statement fails at execution.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters no WHERE clause is added, and every OrderDetails row is
            ' loaded, still sorted.
            If lstWhere.Count > 0 Then
                ' Every criterion must hold. Two parameters give: WHERE [fldOrderID] =
                ' @fldOrderID AND [fldProductCode] = @fldProductCode.
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' add the order by clause
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' create the command
            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSql, scConnection, stTransaction)

                ' fill the command parameters
                cmdToExecute.CommandTimeout = 30
                ' A SqlParameter can belong to only one command's collection at a time, and
                ' this call attaches the caller's objects. Passing the same parameter object
                ' to a second call therefore throws an ArgumentException. Two parameters with
                ' the same name make the statement fail at execution, because the name is
                ' declared twice.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' add the dataset with adapater
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' If scConnection is closed, Fill opens it and closes it again afterwards;
                    ' a connection that is already open is left open. A non-null stTransaction
                    ' needs the connection to be open already, since a transaction exists only
                    ' on an open connection.
                    daAdapter.Fill(dsDataSet, "OrderDetails")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' just throw this; a response is being sent back to the client, so to 
            ' avoid error messages, just let it go
            Throw
        Catch exp As Exception
            ' throw it back up the call stack
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from " & _
                "table ""OrderDetails"": " & exp.Message, exp)
        End Try
    End Sub
    ' ********************************************************************************
    ''' <summary>
    ''' Fills a DataSet with records from the OrderDetails table
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill; any existing OrderDetails table will be emptied</param>
    ''' <param name="scConnection">Sql connection to select with</param>
    ''' <param name="stTransaction">Sql transaction to select under</param>
    ''' <param name="aspParams">Criteria to select by</param>
    ''' <remarks>
    ''' This method may throw exceptions; any caller should be ready to trap and handle them. The
    ''' error message, if any, is found in the exception object's Message property. (Trapping the
    ''' generic Exception type is preferred.)
    ''' </remarks>
    ' ********************************************************************************
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' wrap the entire operation in a try/catch
        Try
            ' create the sql
            Dim strSql As String = _
                    "SELECT " & _
                        "[fldOrderID], " & _
                        "[fldProductCode], " & _
                        "[fldOrderDetailsUnitPrice], " & _
                        "[fldOrderDetailsQTYOrdered], " & _
                        "[fldOrderDetailsQTYReceived], " & _
                        "[fldOrderDetailsItemNote], " & _
                        "[fldOrderDetailsQTYWeightOrdered], " & _
                        "[fldOrderDetailsQTYWeightReceived], " & _
                        "[fldOrderDetailsQTY], " & _
                        "[fldOrderDetailsItemType], " & _
                        "[fldOrderDetailsItemWeightBase], " & _
                        "[fldOrderDetailsItemPicked], " & _
                        "[fldOrderDetailsItemTax] " & _
                        "FROM [OrderDetails]"

            ' add the where clause
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                ' The column name comes from the parameter name, so the leading "@" is
                ' required.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice between LIKE and = depends on the runtime type of the value, not
                ' on which helper built the parameter. A plain ParamfldProductCode passed here
                ' is still matched with LIKE, so any % in its value acts as a wildcard. A
                ' DBNull value is not a String and takes the = branch.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, such as numbers and Booleans, are matched exactly.
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' No criteria means no WHERE clause and every row is loaded. This method adds no
            ' ORDER BY, so row order is whatever SQL Server returns.
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' create the command
            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSql, scConnection, stTransaction)

                ' fill the command parameters
                cmdToExecute.CommandTimeout = 30
                ' The parameter objects become owned by this command; build new ones for each
                ' call.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' add the dataset with adapater
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "OrderDetails")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' just throw this; a response is being sent back to the client, so to 
            ' avoid error messages, just let it go
            Throw
        Catch exp As Exception
            ' throw it back up the call stack
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving " & _
                "data from table ""OrderDetails"": " & exp.Message, exp)
        End Try
    End Sub
    ' ********************************************************************************
    ''' <summary>
    ''' Fills a DataSet with records from the OrderDetails table
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill; any existing OrderDetails table will be emptied</param>
    ''' <param name="scConnection">Sql connection to select with</param>
    ''' <param name="stTransaction">Sql transaction to select under</param>
    ''' <param name="strOrderBy">"ORDER BY" clause to sort data</param>
    ''' <param name="aspParams">Criteria to select by</param>
    ''' <remarks>
    ''' This method may throw exceptions; any caller should be ready to trap and handle them. The
    ''' error message, if any, is found in the exception object's Message property. (Trapping the
    ''' generic Exception type is preferred.)
    ''' </remarks>
    ' ********************************************************************************
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' wrap the entire operation in a try/catch
        Try
            ' create the sql
            Dim strSql As String = _
                    "SELECT " & _
                        "[fldOrderID], " & _
                        "[fldProductCode], " & _
                        "[fldOrderDetailsUnitPrice], " & _
                        "[fldOrderDetailsQTYOrdered], " & _
                        "[fldOrderDetailsQTYReceived], " & _
                        "[fldOrderDetailsItemNote], " & _
                        "[fldOrderDetailsQTYWeightOrdered], " & _
                        "[fldOrderDetailsQTYWeightReceived], " & _
                        "[fldOrderDetailsQTY], " & _
                        "[fldOrderDetailsItemType], " & _
                        "[fldOrderDetailsItemWeightBase], " & _
                        "[fldOrderDetailsItemPicked], " & _
                        "[fldOrderDetailsItemTax] " & _
                        "FROM [OrderDetails]"

            ' add the where clause
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in FillLike, the runtime type of the value decides between LIKE and an
                ' exact match.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no criteria every row is loaded.
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' add the order by clause
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' create the command
            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSql, scConnection, stTransaction)

                ' fill the command parameters
                cmdToExecute.CommandTimeout = 30
                ' The parameter objects become owned by this command; the same instances
                ' cannot be passed to another call.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' add the dataset with adapater
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "OrderDetails")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' just throw this; a response is being sent back to the client, so to 
            ' avoid error messages, just let it go
            Throw
        Catch exp As Exception
            ' throw it back up the call stack
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving " & _
                "data from table ""OrderDetails"": " & exp.Message, exp)
        End Try
    End Sub

#End Region

#Region "Fill Key"

    ' ********************************************************************************
    ''' <summary>
    ''' Fills a DataSet with a record from the OrderDetails table by key
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill; any existing OrderDetails table will be emptied</param>
    ''' <param name="scConnection">Sql connection to select with</param>
    ''' <param name="stTransaction">Sql transaction to select under</param>
    ''' <param name="lngfldOrderID">Key field to find record by</param>
    ''' <param name="strfldProductCode">Key field to find record by</param>
    ''' <remarks>
    ''' This method may throw exceptions; any caller should be ready to trap and handle them. The
    ''' error message, if any, is found in the exception object's Message property. (Trapping the
    ''' generic Exception type is preferred.)
    ''' </remarks>
    ' ********************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal lngfldOrderID As Long, _
            ByVal strfldProductCode As String)

        ' wrap the entire operation in a try/catch
        Try
            ' create the sql
            Dim strSql As String = _
                    "SELECT " & _
                        "[fldOrderID], " & _
                        "[fldProductCode], " & _
                        "[fldOrderDetailsUnitPrice], " & _
                        "[fldOrderDetailsQTYOrdered], " & _
                        "[fldOrderDetailsQTYReceived], " & _
                        "[fldOrderDetailsItemNote], " & _
                        "[fldOrderDetailsQTYWeightOrdered], " & _
                        "[fldOrderDetailsQTYWeightReceived], " & _
                        "[fldOrderDetailsQTY], " & _
                        "[fldOrderDetailsItemType], " & _
                        "[fldOrderDetailsItemWeightBase], " & _
                        "[fldOrderDetailsItemPicked], " & _
                        "[fldOrderDetailsItemTax] " & _
                        "FROM [OrderDetails] WHERE [fldOrderID] = @fldOrderID " & _
                        "AND [fldProductCode] = @fldProductCode"

            ' create the command
            Using cmdToExecute As SqlCommand = _
                    New SqlCommand(strSql, scConnection, stTransaction)

                ' fill the command parameters
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET type: Long gives BigInt and
                ' String gives NVarChar. A Nothing strfldProductCode leaves the value null,
                ' and execution fails because the parameter is not supplied.
                cmdToExecute.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                ' add the dataset with adapater
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' The connection rules are the same as for the other Fill methods: a
                    ' closed connection is opened and closed again, and an open one is left
                    ' open.
                    daAdapter.Fill(dsDataSet, "OrderDetails")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' just throw this; a response is being sent back to the client, so to 
            ' avoid error messages, just let it go
            Throw
        Catch exp As Exception
            ' throw it back up the call stack
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from " & _
                    "table ""OrderDetails"": " & exp.Message, exp)
        End Try
    End Sub

#End Region

#Region "Delete"

    ' ********************************************************************************
    ''' <summary>
    ''' Deletes a record from the OrderDetails table by a composite primary key
    ''' </summary>
    ''' <param name="lngfldOrderID">Key field of OrderDetails record to delete</param>
    ''' <param name="strfldProductCode">Key field of OrderDetails record to delete</param>
    ''' <remarks>
    ''' The method creates and manages its own SqlConnection to the database
    ''' 
    ''' This method may throw exceptions; any caller should be ready to trap and handle them. The
    ''' error message, if any, is found in the exception object's Message property. (Trapping the
    ''' generic Exception type is preferred.)
    ''' </remarks>
    ' ********************************************************************************
    Friend Shared Sub Delete(ByVal lngfldOrderID As Long, ByVal strfldProductCode As String)

        ' wrap the entire operation in a try/catch
        Try
            ' create the sql
            Dim strSql As String = _
                    "DELETE FROM [OrderDetails] WHERE [fldOrderID] = @fldOrderID " & _
                            "AND [fldProductCode] = @fldProductCode"

            ' connect to the PCS database
            Using cnPCS As SqlClient.SqlConnection = New SqlClient.SqlConnection( _
                    Connection.PcsConnectionString)
                ' This opens a connection of its own, so the delete runs outside any
                ' transaction the caller holds on another connection. It takes effect as soon
                ' as it executes.
                cnPCS.Open()

                ' create the command
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand( _
                        strSql, cnPCS)

                    ' fill the command parameters
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                    ' The count of affected rows is not checked. A key that matches no row
                    ' deletes nothing and raises no error.
                    cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                    ' delete the record
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' close the connection
                cnPCS.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' just throw this; a response is being sent back to the client, so to 
            ' avoid error messages, just let it go
            Throw
        Catch exp As Exception
            ' throw it back up the call stack
            Throw New ApplicationException("clsDbOrderDetails.Delete: Error deleting data " & _
                "from table ""OrderDetails"": " & exp.Message, exp)
        End Try
    End Sub
    ' ********************************************************************************
    ''' <summary>
    ''' Deletes all OrderDetails records matching the criteria
    ''' </summary>
    ''' <param name="aspParams">Search criteria used to delete OrderDetails</param>
    ''' <remarks>
    ''' The method creates and manages its own SqlConnection to the database
    ''' 
    ''' This method may throw exceptions; any caller should be ready to trap and handle them. The
    ''' error message, if any, is found in the exception object's Message property. (Trapping the
    ''' generic Exception type is preferred.)
    ''' </remarks>
    ' ********************************************************************************
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' wrap the entire operation in a try/catch
        Try
            ' create the sql
            Dim strSql As String = "DELETE FROM [OrderDetails]"
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' connect to the PCS database
            Using cnPCS As SqlClient.SqlConnection = _
                New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before the parameter names are checked. A bad name
                ' still throws, and the Using block closes the connection.
                cnPCS.Open()

                ' add the where clause
                For Each spParam In aspParams
                    ' The column name comes from the parameter name, so the leading "@" is
                    ' required.
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. " & _
                            "Parameter: " & spParam.ParameterName)
                    End If
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                        spParam.ParameterName)
                Next
                ' With no parameters there is no WHERE clause, and the statement deletes every
                ' row in OrderDetails.
                If lstWhere.Count > 0 Then
                    strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
                End If

                ' create the command
                Using cmdToExecute As SqlClient.SqlCommand = _
                        New SqlClient.SqlCommand(strSql, cnPCS)

                    ' fill the command parameters
                    cmdToExecute.CommandTimeout = 30
                    ' The caller's parameter objects are attached here, so each call needs
                    ' fresh instances.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    ' delete the record
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' close the connection
                cnPCS.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' just throw this; a response is being sent back to the client, so to 
            ' avoid error messages, just let it go
            Throw
        Catch exp As Exception
            ' throw it back up the call stack
            Throw New ApplicationException("clsDbOrderDetails.Delete: Error deleting data " & _
                "from table ""OrderDetails"": " & exp.Message, exp)
        End Try
    End Sub
    ' ********************************************************************************
    ''' <summary>
    ''' Deletes a record from the OrderDetails table by a composite primary key
    ''' </summary>
    ''' <param name="scConnection">Sql connection to select with</param>
    ''' <param name="lngfldOrderID">Key field of OrderDetails record to delete</param>
    ''' <param name="strfldProductCode">Key field of OrderDetails record to delete</param>
    ''' <remarks>
    ''' The method is passed a SqlConnection, and is not involved in a Transaction
    ''' 
    ''' This method may throw exceptions; any caller should be ready to trap and handle them. The
    ''' error message, if any, is found in the exception object's Message property. (Trapping the
    ''' generic Exception type is preferred.)
    ''' </remarks>
    ' ********************************************************************************
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldOrderID As Long, ByVal strfldProductCode As String)

        ' wrap the entire operation in a try/catch
        Try
            ' create the sql
            Dim strSql As String = _
                    "DELETE FROM [OrderDetails] WHERE [fldOrderID] = @fldOrderID " & _
                            "AND [fldProductCode] = @fldProductCode"

            ' create the command
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand( _
                    strSql, scConnection)

                ' fill the command parameters
                cmdToExecute.CommandTimeout = 30
                ' scConnection must already be open; this method neither opens nor closes it.
                ' If a transaction is pending on that connection, running a command without it
                ' throws InvalidOperationException.
                cmdToExecute.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                ' delete the record
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' just throw this; a response is being sent back to the client, so to 
            ' avoid error messages, just let it go
            Throw
        Catch exp As Exception
            ' throw it back up the call stack
            Throw New ApplicationException("clsDbOrderDetails.Delete: Error deleting data " & _
                "from table ""OrderDetails"": " & exp.Message, exp)
        End Try
    End Sub
    ' ********************************************************************************
    ''' <summary>
    ''' Deletes all OrderDetails records matching the criteria
    ''' </summary>
    ''' <param name="scConnection">Sql connection to select with</param>
    ''' <param name="aspParams">Search criteria used to delete OrderDetails</param>
    ''' <remarks>
    ''' The method is passed a SqlConnection, and is not involved in a Transaction
    ''' 
    ''' This method may throw exceptions; any caller should be ready to trap and handle them. The
    ''' error message, if any, is found in the exception object's Message property. (Trapping the
    ''' generic Exception type is preferred.)
    ''' </remarks>
    ' ********************************************************************************
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' wrap the entire operation in a try/catch
        Try
            ' create the sql
            Dim strSql As String = "DELETE FROM [OrderDetails]"

            ' add the where clause
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                    spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause, and every row in OrderDetails is
            ' deleted on the caller's connection.
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' create the command
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand( _
                    strSql, scConnection)

                ' fill the command parameters
                cmdToExecute.CommandTimeout = 30
                ' The parameter objects are attached to this command and cannot be reused in
                ' another call.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' delete the record
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' just throw this; a response is being sent back to the client, so to 
            ' avoid error messages, just let it go
            Throw
        Catch exp As Exception
            ' throw it back up the call stack
            Throw New ApplicationException("clsDbOrderDetails.Delete: Error deleting data " & _
                "from table ""OrderDetails"": " & exp.Message, exp)
        End Try
    End Sub
    ' ********************************************************************************
    ''' <summary>
    ''' Deletes a record from the OrderDetails table by a composite primary key
    ''' </summary>
    ''' <param name="scConnection">Sql connection to select with</param>
    ''' <param name="stTransaction">Sql transaction to select under</param>
    ''' <param name="lngfldOrderID">Key field of OrderDetails record to delete</param>
    ''' <param name="strfldProductCode">Key field of OrderDetails record to delete</param>
    ''' <remarks>
    ''' The method is passed a SqlTransaction and the transaction is neither committed nor 
    ''' rolled-back by this method
    ''' 
    ''' This method may throw exceptions; any caller should be ready to trap and handle them. The
    ''' error message, if any, is found in the exception object's Message property. (Trapping the
    ''' generic Exception type is preferred.)
    ''' </remarks>
    ' ********************************************************************************
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldOrderID As Long, ByVal strfldProductCode As String)

        ' wrap the entire operation in a try/catch
        Try
            ' create the sql
            Dim strSql As String = _
                    "DELETE FROM [OrderDetails] WHERE [fldOrderID] = @fldOrderID " & _
                            "AND [fldProductCode] = @fldProductCode"

            ' create the command
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand( _
                    strSql, scConnection, stTransaction)

                ' fill the command parameters
                cmdToExecute.CommandTimeout = 30
                ' The command is enlisted in stTransaction, which must belong to scConnection.
                ' Whether the delete is kept or undone depends on the caller's Commit or
                ' Rollback.
                cmdToExecute.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                ' delete the record
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' just throw this; a response is being sent back to the client, so to 
            ' avoid error messages, just let it go
            Throw
        Catch exp As Exception
            ' throw it back up the call stack
            Throw New ApplicationException("clsDbOrderDetails.Delete: Error deleting data " & _
                "from table ""OrderDetails"": " & exp.Message, exp)
        End Try
    End Sub
    ' ********************************************************************************
    ''' <summary>
    ''' Deletes all OrderDetails records matching the criteria
    ''' </summary>
    ''' <param name="scConnection">Sql connection to select with</param>
    ''' <param name="stTransaction">Sql transaction to select under</param>
    ''' <param name="aspParams">Search criteria used to delete OrderDetails</param>
    ''' <remarks>
    ''' The method is passed a SqlTransaction and the transaction is neither committed nor 
    ''' rolled-back by this method
    ''' 
    ''' This method may throw exceptions; any caller should be ready to trap and handle them. The
    ''' error message, if any, is found in the exception object's Message property. (Trapping the
    ''' generic Exception type is preferred.)
    ''' </remarks>
    ' ********************************************************************************
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' wrap the entire operation in a try/catch
        Try
            ' create the sql
            Dim strSql As String = "DELETE FROM [OrderDetails]"

            ' add the where clause
            Dim lstWhere As New List(Of String)
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
                    spParam.ParameterName)
            Next
            ' With no parameters every row in OrderDetails is deleted. The deletion is undone
            ' only if the caller rolls stTransaction back.
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' create the command
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand( _
                    strSql, scConnection, stTransaction)

                ' fill the command parameters
                cmdToExecute.CommandTimeout = 30
                ' The parameter objects are attached to this command and cannot be reused in
                ' another call.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' delete the record
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' just throw this; a response is being sent back to the client, so to 
            ' avoid error messages, just let it go
            Throw
        Catch exp As Exception
            ' throw it back up the call stack
            Throw New ApplicationException("clsDbOrderDetails.Delete: Error deleting data " & _
                "from table ""OrderDetails"": " & exp.Message, exp)
        End Try
    End Sub

#End Region

#Region "Lookup"

    ' ********************************************************************************
    ''' <summary>
    ''' Filters a DataTable based on the unique index and returns the single DataRow
    ''' </summary>
    ''' <param name="dtTable">DataTable to be filtered</param>
    ''' <param name="aspParams">List of parameters to filter by</param>
    ''' <returns>A single strongly-typed DataRow object, or Nothing if none found</returns>
    ''' <remarks>
    ''' This method may throw exceptions; any caller should be ready to trap and handle them. The
    ''' error message, if any, is found in the exception object's Message property. (Trapping the
    ''' generic Exception type is preferred.)
    ''' </remarks>
    ' ********************************************************************************
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbOrderDetails.clsDtOrderDetails, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbOrderDetails.clsDrOrderDetails

        ' used to store the predicates and selected rows
        Dim lstPredicates As New List(Of String)
        ' With no parameters the filter string is empty, so Select returns every current row
        ' and the first row of the table is returned.
        Dim adrSelectedRows() As clsDbOrderDetails.clsDrOrderDetails
        Dim drReturn As clsDbOrderDetails.clsDrOrderDetails
        Dim spParam As SqlParameter

        ' we'll handle all the supported data types here
        Try

            ' loop thru each parameter
            For Each spParam In aspParams

                ' make sure the parameter starts with a "@"
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If

                ' determine the type and build the predicate
                If TypeOf spParam.Value Is String Then
                    ' Substring(1) drops only the first character, which the check above
                    ' guarantees is "@". The text is wrapped in single quotes with embedded
                    ' quotes doubled, as the DataTable expression syntax needs. For example,
                    ' "@fldProductCode" with O'Brien becomes: fldProductCode = 'O''Brien'.
                    lstPredicates.Add(spParam.ParameterName.Substring(1) & " = '" & _
                        CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr of a Boolean gives "True" or "False", which the DataTable
                    ' expression parser reads as Boolean literals.
                    lstPredicates.Add(spParam.ParameterName.Substring(1) & " = " & _
                        CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    lstPredicates.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' This branch must stay after the String check, because IsNumeric is also
                    ' True for a numeric string such as "123", which would then be written
                    ' without quotes. The invariant format keeps "." as the decimal separator
                    ' whatever the user's culture, so 12.5 becomes fldOrderDetailsUnitPrice =
                    ' 12.5 and never 12,5.
                    lstPredicates.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' The Guid is put in quotes in its default hyphenated text form, the same
                    ' way a string is written.
                    lstPredicates.Add(spParam.ParameterName.Substring(1) & " = '" & _
                        spParam.Value.ToString() & "'")
                Else
                    ' Every other type ends here, including DBNull, which throws this message.
                    ' A Nothing value also reaches this branch; GetType then throws a
                    ' NullReferenceException, which the catch below wraps like any other
                    ' error.
                    Throw New ApplicationException( _
                        "Cannot select by data type '" & spParam.Value.GetType().ToString() & _
                        "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' do the select
            adrSelectedRows = CType( _
                dtTable.Select(String.Join(" AND ", lstPredicates.ToArray())), _
                clsDbOrderDetails.clsDrOrderDetails())

            ' if we found one, return it; otherwise, return nothing
            If adrSelectedRows Is Nothing OrElse adrSelectedRows.Length = 0 Then
                drReturn = Nothing
            Else
                ' Select leaves out rows marked Deleted. When several rows match, only the
                ' first row Select returns is handed back and the rest are ignored.
                drReturn = adrSelectedRows(0)
            End If
        Catch exp As System.Threading.ThreadAbortException
            ' just throw this; a response is being sent back to the client, so to
            ' avoid error messages, just let it go
            Throw
        Catch exp As Exception
            ' wrap and throw it back up the call stack
            Throw New ApplicationException("clsDbOrderDetails.LookupDataRowFromTable: " & _
                "Error filtering data in table ""OrderDetails"": " & exp.Message, exp)
        End Try

        ' and return the value
        Return drReturn
    End Function

    ' ********************************************************************************
    ''' <summary>
    ''' Filters a DataTable based on the unique index and returns the filtered DataTable
    ''' </summary>
    ''' <param name="dtTable">DataTable to be filtered</param>
    ''' <param name="aspParams">List of parameters to filter by</param>
    ''' <returns>A single strongly-typed filtered DataTable object, or "empty" table</returns>
    ''' <remarks>
    ''' This method may throw exceptions; any caller should be ready to trap and handle them. The
    ''' error message, if any, is found in the exception object's Message property. (Trapping the
    ''' generic Exception type is preferred.)
    ''' </remarks>
    ' ********************************************************************************
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDbOrderDetails.clsDtOrderDetails, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbOrderDetails.clsDtOrderDetails

        ' used to store the predicates and selected rows
        Dim lstPredicates As New List(Of String)
        ' With no parameters the filter is empty, and every current row of dtTable is copied
        ' into the result.
        Dim adrSelectedRows() As clsDbOrderDetails.clsDrOrderDetails
        Dim drFound As clsDbOrderDetails.clsDrOrderDetails
        Dim dtReturn As clsDbOrderDetails.clsDtOrderDetails
        Dim spParam As SqlParameter

        ' we'll handle all the supported datatypes here
        Try
            ' This table is created before filtering, so a filter with no matches returns an
            ' empty typed table rather than Nothing.
            dtReturn = New clsDbOrderDetails.clsDtOrderDetails

            ' loop thru each parameter
            For Each spParam In aspParams

                ' make sure the parameter starts with @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                        "Parameter: " & spParam.ParameterName)
                End If

                ' determine the type and build the predicate
                If TypeOf spParam.Value Is String Then
                    lstPredicates.Add(spParam.ParameterName.Substring(1) & " = '" & _
                        CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstPredicates.Add(spParam.ParameterName.Substring(1) & " = " & _
                        CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    lstPredicates.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    lstPredicates.Add(String.Format( _
                        System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstPredicates.Add(spParam.ParameterName.Substring(1) & " = '" & _
                        spParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException( _
                        "Cannot select by data type '" & spParam.Value.GetType().ToString() & _
                        "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' do the select
            adrSelectedRows = CType( _
                dtTable.Select(String.Join(" AND ", lstPredicates.ToArray())), _
                clsDbOrderDetails.clsDrOrderDetails())

            ' move the selected rows to the table
            If Not adrSelectedRows Is Nothing Then
                For Each drFound In adrSelectedRows
                    ' ImportRow copies the values and the RowState into dtReturn. Edits to the
                    ' returned rows therefore do not reach dtTable. Rows marked Deleted are
                    ' never selected, so they are never copied.
                    dtReturn.ImportRow(drFound)
                Next
            End If
        Catch exp As System.Threading.ThreadAbortException
            ' just throw this; a response is being sent back to the client, so to
            ' avoid error messages, just let it go
            Throw
        Catch exp As Exception
            ' wrap and throw it back up the call stack
            Throw New ApplicationException("clsDbOrderDetails.LookupDataTableFromTable: " & _
                "Error filtering data in table ""OrderDetails"": " & exp.Message, exp)
        End Try

        ' and return the filtered table
        Return dtReturn
    End Function

#End Region

#End Region

#Region " Helper Methods "

    ' ********************************************************************************
    ''' <summary>
    ''' Create a parameter for the fldOrderID field
    ''' </summary>
    ''' <param name="lngfldOrderID">Field value to use in parameter</param>
    ''' <returns><b>SqlParameter</b>; ready to use parameter</returns>
    ''' <remarks>Use this parameter with the Fill and Delete methods</remarks>
    ' ********************************************************************************
    Friend Shared Function ParamfldOrderID(ByVal lngfldOrderID As Long) As SqlClient.SqlParameter
        ' BigInt holds the full Long range, so any lngfldOrderID is sent unchanged.
        Return New SqlClient.SqlParameter With _
            {.ParameterName = "@fldOrderID", _
             .SqlDbType = SqlDbType.BigInt, _
             .Value = lngfldOrderID}
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Create a parameter for the fldProductCode field
    ''' </summary>
    ''' <param name="strfldProductCode">Field value to use in parameter</param>
    ''' <returns><b>SqlParameter</b>; ready to use parameter</returns>
    ''' <remarks>Use this parameter with the Fill and Delete methods</remarks>
    ' ********************************************************************************
    Friend Shared Function ParamfldProductCode(ByVal strfldProductCode As String) As SqlClient.SqlParameter
        ' No Size is set, so SqlClient takes it from the length of the value. A Nothing
        ' argument leaves Value null, and the command then fails because the parameter is not
        ' supplied.
        Return New SqlClient.SqlParameter With _
            {.ParameterName = "@fldProductCode", _
             .SqlDbType = SqlDbType.VarChar, _
             .Value = strfldProductCode}
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Create a parameter for the fldProductCode field
    ''' </summary>
    ''' <param name="strfldProductCode">Field value to use in parameter</param>
    ''' <returns><b>SqlParameter</b>; ready to use parameter</returns>
    ''' <remarks>Use this parameter with the FillLike method</remarks>
    ' ********************************************************************************
    Friend Shared Function LikeParamfldProductCode(ByVal strfldProductCode As String) As SqlClient.SqlParameter
        ' For example, "10%" becomes "%10[%]%", which matches any value containing the text
        ' 10%; the brackets make the percent sign literal. An empty string becomes "%%" and
        ' matches every non-null value. A Nothing argument throws at Replace.
        Return New SqlClient.SqlParameter With _
            {.ParameterName = "@fldProductCode", _
             .SqlDbType = SqlDbType.VarChar, _
             .Value = "%" & EscapeLikeWildcards(strfldProductCode) & "%"}
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Create a parameter for the fldOrderDetailsUnitPrice field
    ''' </summary>
    ''' <param name="decfldOrderDetailsUnitPrice">Field value to use in parameter</param>
    ''' <returns><b>SqlParameter</b>; ready to use parameter</returns>
    ''' <remarks>Use this parameter with the Fill and Delete methods</remarks>
    ' ********************************************************************************
    Friend Shared Function ParamfldOrderDetailsUnitPrice(ByVal decfldOrderDetailsUnitPrice As Decimal) As SqlClient.SqlParameter
        ' Money spans about plus or minus 922 trillion with four decimal places. A Decimal
        ' outside that range fails when the command runs.
        Return New SqlClient.SqlParameter With _
            {.ParameterName = "@fldOrderDetailsUnitPrice", _
             .SqlDbType = SqlDbType.Money, _
             .Value = decfldOrderDetailsUnitPrice}
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Create a parameter for the fldOrderDetailsQTYOrdered field
    ''' </summary>
    ''' <param name="decfldOrderDetailsQTYOrdered">Field value to use in parameter</param>
    ''' <returns><b>SqlParameter</b>; ready to use parameter</returns>
    ''' <remarks>Use this parameter with the Fill and Delete methods</remarks>
    ' ********************************************************************************
    Friend Shared Function ParamfldOrderDetailsQTYOrdered(ByVal decfldOrderDetailsQTYOrdered As Decimal) As SqlClient.SqlParameter
        ' Quantities are sent as Money too, so they carry at most four decimal places.
        Return New SqlClient.SqlParameter With _
            {.ParameterName = "@fldOrderDetailsQTYOrdered", _
             .SqlDbType = SqlDbType.Money, _
             .Value = decfldOrderDetailsQTYOrdered}
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Create a parameter for the fldOrderDetailsQTYReceived field
    ''' </summary>
    ''' <param name="decfldOrderDetailsQTYReceived">Field value to use in parameter</param>
    ''' <returns><b>SqlParameter</b>; ready to use parameter</returns>
    ''' <remarks>Use this parameter with the Fill and Delete methods</remarks>
    ' ********************************************************************************
    Friend Shared Function ParamfldOrderDetailsQTYReceived(ByVal decfldOrderDetailsQTYReceived As Decimal) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With _
            {.ParameterName = "@fldOrderDetailsQTYReceived", _
             .SqlDbType = SqlDbType.Money, _
             .Value = decfldOrderDetailsQTYReceived}
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Create a parameter for the fldOrderDetailsItemNote field
    ''' </summary>
    ''' <param name="strfldOrderDetailsItemNote">Field value to use in parameter</param>
    ''' <returns><b>SqlParameter</b>; ready to use parameter</returns>
    ''' <remarks>Use this parameter with the Fill and Delete methods</remarks>
    ' ********************************************************************************
    Friend Shared Function ParamfldOrderDetailsItemNote(ByVal strfldOrderDetailsItemNote As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With _
            {.ParameterName = "@fldOrderDetailsItemNote", _
             .SqlDbType = SqlDbType.VarChar, _
             .Value = strfldOrderDetailsItemNote}
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Create a parameter for the fldOrderDetailsItemNote field
    ''' </summary>
    ''' <param name="strfldOrderDetailsItemNote">Field value to use in parameter</param>
    ''' <returns><b>SqlParameter</b>; ready to use parameter</returns>
    ''' <remarks>Use this parameter with the FillLike method</remarks>
    ' ********************************************************************************
    Friend Shared Function LikeParamfldOrderDetailsItemNote(ByVal strfldOrderDetailsItemNote As String) As SqlClient.SqlParameter
        ' Same wrapping as LikeParamfldProductCode: "%" is added at both ends, and each "%",
        ' "_" or "[" in the text is bracketed so it matches literally.
        Return New SqlClient.SqlParameter With _
            {.ParameterName = "@fldOrderDetailsItemNote", _
             .SqlDbType = SqlDbType.VarChar, _
             .Value = "%" & EscapeLikeWildcards(strfldOrderDetailsItemNote) & "%"}
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Create a parameter for the fldOrderDetailsQTYWeightOrdered field
    ''' </summary>
    ''' <param name="decfldOrderDetailsQTYWeightOrdered">Field value to use in parameter</param>
    ''' <returns><b>SqlParameter</b>; ready to use parameter</returns>
    ''' <remarks>Use this parameter with the Fill and Delete methods</remarks>
    ' ********************************************************************************
    Friend Shared Function ParamfldOrderDetailsQTYWeightOrdered(ByVal decfldOrderDetailsQTYWeightOrdered As Decimal) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With _
            {.ParameterName = "@fldOrderDetailsQTYWeightOrdered", _
             .SqlDbType = SqlDbType.Money, _
             .Value = decfldOrderDetailsQTYWeightOrdered}
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Create a parameter for the fldOrderDetailsQTYWeightReceived field
    ''' </summary>
    ''' <param name="decfldOrderDetailsQTYWeightReceived">Field value to use in parameter</param>
    ''' <returns><b>SqlParameter</b>; ready to use parameter</returns>
    ''' <remarks>Use this parameter with the Fill and Delete methods</remarks>
    ' ********************************************************************************
    Friend Shared Function ParamfldOrderDetailsQTYWeightReceived(ByVal decfldOrderDetailsQTYWeightReceived As Decimal) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With _
            {.ParameterName = "@fldOrderDetailsQTYWeightReceived", _
             .SqlDbType = SqlDbType.Money, _
             .Value = decfldOrderDetailsQTYWeightReceived}
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Create a parameter for the fldOrderDetailsQTY field
    ''' </summary>
    ''' <param name="decfldOrderDetailsQTY">Field value to use in parameter</param>
    ''' <returns><b>SqlParameter</b>; ready to use parameter</returns>
    ''' <remarks>Use this parameter with the Fill and Delete methods</remarks>
    ' ********************************************************************************
    Friend Shared Function ParamfldOrderDetailsQTY(ByVal decfldOrderDetailsQTY As Decimal) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With _
            {.ParameterName = "@fldOrderDetailsQTY", _
             .SqlDbType = SqlDbType.Money, _
             .Value = decfldOrderDetailsQTY}
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Create a parameter for the fldOrderDetailsItemType field
    ''' </summary>
    ''' <param name="strfldOrderDetailsItemType">Field value to use in parameter</param>
    ''' <returns><b>SqlParameter</b>; ready to use parameter</returns>
    ''' <remarks>Use this parameter with the Fill and Delete methods</remarks>
    ' ********************************************************************************
    Friend Shared Function ParamfldOrderDetailsItemType(ByVal strfldOrderDetailsItemType As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With _
            {.ParameterName = "@fldOrderDetailsItemType", _
             .SqlDbType = SqlDbType.VarChar, _
             .Value = strfldOrderDetailsItemType}
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Create a parameter for the fldOrderDetailsItemType field
    ''' </summary>
    ''' <param name="strfldOrderDetailsItemType">Field value to use in parameter</param>
    ''' <returns><b>SqlParameter</b>; ready to use parameter</returns>
    ''' <remarks>Use this parameter with the FillLike method</remarks>
    ' ********************************************************************************
    Friend Shared Function LikeParamfldOrderDetailsItemType(ByVal strfldOrderDetailsItemType As String) As SqlClient.SqlParameter
        ' Same wrapping as LikeParamfldProductCode: "%" is added at both ends, and each "%",
        ' "_" or "[" in the text is bracketed so it matches literally.
        Return New SqlClient.SqlParameter With _
            {.ParameterName = "@fldOrderDetailsItemType", _
             .SqlDbType = SqlDbType.VarChar, _
             .Value = "%" & EscapeLikeWildcards(strfldOrderDetailsItemType) & "%"}
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Create a parameter for the fldOrderDetailsItemWeightBase field
    ''' </summary>
    ''' <param name="blnfldOrderDetailsItemWeightBase">Field value to use in parameter</param>
    ''' <returns><b>SqlParameter</b>; ready to use parameter</returns>
    ''' <remarks>Use this parameter with the Fill and Delete methods</remarks>
    ' ********************************************************************************
    Friend Shared Function ParamfldOrderDetailsItemWeightBase(ByVal blnfldOrderDetailsItemWeightBase As Boolean) As SqlClient.SqlParameter
        ' True is sent as 1 and False as 0.
        Return New SqlClient.SqlParameter With _
            {.ParameterName = "@fldOrderDetailsItemWeightBase", _
             .SqlDbType = SqlDbType.Bit, _
             .Value = blnfldOrderDetailsItemWeightBase}
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Create a parameter for the fldOrderDetailsItemPicked field
    ''' </summary>
    ''' <param name="blnfldOrderDetailsItemPicked">Field value to use in parameter</param>
    ''' <returns><b>SqlParameter</b>; ready to use parameter</returns>
    ''' <remarks>Use this parameter with the Fill and Delete methods</remarks>
    ' ********************************************************************************
    Friend Shared Function ParamfldOrderDetailsItemPicked(ByVal blnfldOrderDetailsItemPicked As Boolean) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With _
            {.ParameterName = "@fldOrderDetailsItemPicked", _
             .SqlDbType = SqlDbType.Bit, _
             .Value = blnfldOrderDetailsItemPicked}
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Create a parameter for the fldOrderDetailsItemTax field
    ''' </summary>
    ''' <param name="intfldOrderDetailsItemTax">Field value to use in parameter</param>
    ''' <returns><b>SqlParameter</b>; ready to use parameter</returns>
    ''' <remarks>Use this parameter with the Fill and Delete methods</remarks>
    ' ********************************************************************************
    Friend Shared Function ParamfldOrderDetailsItemTax(ByVal intfldOrderDetailsItemTax As Integer) As SqlClient.SqlParameter
        ' Int covers the whole Integer range, so any argument is sent unchanged.
        Return New SqlClient.SqlParameter With _
            {.ParameterName = "@fldOrderDetailsItemTax", _
             .SqlDbType = SqlDbType.Int, _
             .Value = intfldOrderDetailsItemTax}
    End Function

#End Region

End Class
