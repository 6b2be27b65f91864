Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchProductTemplateItems

#Region "Retrieval Methods (Partial)"

    ''' <summary>
    ''' Fill an existing dataset and table with data from the database
    ''' </summary>
    ''' <param name="dsDataSet">DataSet containing the table to fill</param>
    ''' <param name="scConnection">Connection to the database to use</param>
    ''' <param name="stTransaction">Transaction to use for the database command</param>
    ''' <param name="lngfldBatchProductTemplateID">Value for the fldBatchProductTemplateID parameter used to select rows</param>
    ''' <param name="lngfldBatchProductTemplateDetailsID">Value for the fldBatchProductTemplateDetailsID parameter used to select rows</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                            ByVal lngfldBatchProductTemplateID As Int64, ByVal lngfldBatchProductTemplateDetailsID As Int64)

        ' The adapter opens scConnection if it is closed and closes it again afterwards, but
        ' leaves an already open connection open. Rows go into the dataset table named
        ' BatchProductTemplateItems, which is created if missing. If that table has a primary key,
        ' rows with a matching key are refreshed; otherwise the rows are appended. stTransaction
        ' must belong to scConnection, and it must be passed when the connection has a pending
        ' local transaction, or the command throws.
        Try

            ' Define the SQL SELECT statement
            Const strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] " & _
                "FROM [BatchProductTemplateItems] " & _
                "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

            ' Define a command object to get the data with
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Fill out the command object's parameters
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)

                ' Define a data adapter based on the select command
                Using daAdapter As New SqlDataAdapter(cmdToExecute)

                    ' Fill the passed dataset
                    daAdapter.Fill(dsDataSet, "BatchProductTemplateItems")

                    ' Clean up
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            ' Ignore thread-abort exceptions
            Throw

        Catch ex As Exception

            ' Handle errors in this tier that should be passed up the chain
            Throw New ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Deletion Methods (Partial)"

    ''' <summary>
    ''' Delete a row from the database using its primary key
    ''' </summary>
    ''' <param name="lngfldBatchProductTemplateID">Value for the fldBatchProductTemplateID parameter used to delete the row</param>
    ''' <param name="lngfldBatchProductTemplateDetailsID">Value for the fldBatchProductTemplateDetailsID parameter used to delete the row</param>
    Friend Shared Sub Delete(ByVal lngfldBatchProductTemplateID As Int64, ByVal lngfldBatchProductTemplateDetailsID As Int64)

        ' ThreadAbortException is rethrown unchanged, ahead of the general handler, so it is never
        ' wrapped. Every other error becomes an ApplicationException that carries the method name
        ' and keeps the original as InnerException.
        Try

            ' Define the SQL DELETE statement
            Const strSQL As String = "DELETE FROM [BatchProductTemplateItems] " & _
            "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

            ' Open the communications channel
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Define the command to perform the delete
                scConnection.Open()
                Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Set the parameters
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                    cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)

                    ' Execute the command
                    cmdToExecute.ExecuteNonQuery()

                    ' Clean up
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            ' Ignore thread-abort exceptions
            Throw

        Catch ex As Exception

            ' Handle errors in this tier that should be passed up the chain
            Throw New ApplicationException("clsDbBatchProductTemplateItems.Delete: Error deleting data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete one or more rows from the database using custom SQL WHERE clause and arbitrary parameters
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects to be used to select the rows</param>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try

            ' Define the SQL DELETE statement
            Dim strCriteria As New List(Of String)
            ' With no parameters, no WHERE clause is added and every row in
            ' BatchProductTemplateItems is deleted. Each parameter name, minus its '@', also
            ' serves as the column name, so "@fldProductCode" becomes "[fldProductCode] =
            ' @fldProductCode".
            Dim strSQL As String = "DELETE FROM [BatchProductTemplateItems]"

            ' Create the communication channels
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' Add any requested parameters
                For Each objParam As SqlParameter In aspParams
                    ' The '@' is required because the name is used twice: stripped, as the column,
                    ' and whole, as the placeholder.
                    If Not objParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                    End If
                    ' Trim removes '@' from both ends of the name.
                    strCriteria.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                Next

                ' Add the selection criteria
                If strCriteria.Count > 0 Then
                    strSQL &= " WHERE " & Join(strCriteria.ToArray, " AND ")
                End If

                ' Define the command to delete the rows
                Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Fill out the parameters
                    cmdToExecute.CommandTimeout = 30
                    ' A SqlParameter can belong to only one parameter collection at a time.
                    ' Passing the same objects to another command while this one still holds them
                    ' raises an ArgumentException.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    ' Go for the gold
                    cmdToExecute.ExecuteNonQuery()

                    ' Clean up
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            ' Ignore thread-abort exceptions
            Throw

        Catch ex As Exception

            ' Handle errors in this tier that should be passed up the chain
            Throw New ApplicationException("clsDbBatchProductTemplateItems.Delete: Error deleting data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete a row from the database using its primary key
    ''' </summary>
    ''' <param name="scConnection">Connection to the database to use</param>
    ''' <param name="lngfldBatchProductTemplateID">Value for the fldBatchProductTemplateID parameter used to delete the row</param>
    ''' <param name="lngfldBatchProductTemplateDetailsID">Value for the fldBatchProductTemplateDetailsID parameter used to delete the row</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldBatchProductTemplateID As Int64, ByVal lngfldBatchProductTemplateDetailsID As Int64)

        Try

            ' Define the SQL DELETE statement
            Const strSQL As String = "DELETE FROM [BatchProductTemplateItems] " & _
                "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

            ' Define the command to perform the delete
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set the parameters
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)

                ' Go for the gold
                cmdToExecute.ExecuteNonQuery()

                ' Clean up
            End Using

        Catch ex As Threading.ThreadAbortException

            ' Ignore thread-abort exceptions
            Throw

        Catch ex As Exception

            ' Handle errors in this tier that should be passed up the chain
            Throw New ApplicationException("clsDbBatchProductTemplateItems.Delete: Error deleting data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete one or more rows from the database using custom SQL WHERE clause and arbitrary parameters
    ''' </summary>
    ''' <param name="scConnection">Connection to the database to use</param>
    ''' <param name="aspParams">Array of SqlParameter objects to be used to select the rows</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            ' Define the SQL DELETE statement
            Dim strCriteria As New List(Of String)
            ' With no parameters, no WHERE clause is added and every row in the table is deleted.
            ' Parameter names double as column names, as in the overload without a connection.
            Dim strSQL As String = "DELETE FROM [BatchProductTemplateItems]"

            ' Add any requested parameters
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                strCriteria.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
            Next

            ' Add the selection criteria
            If strCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(strCriteria.ToArray, " AND ")
            End If

            ' Define the command to delete the rows
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Fill out the parameters
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Go for the gold
                cmdToExecute.ExecuteNonQuery()

                ' Clean up
            End Using

        Catch ex As Threading.ThreadAbortException

            ' Ignore thread-abort exceptions
            Throw

        Catch ex As Exception

            ' Handle errors in this tier that should be passed up the chain
            Throw New ApplicationException("clsDbBatchProductTemplateItems.Delete: Error deleting data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete a row from the database using its primary key
    ''' </summary>
    ''' <param name="scConnection">Connection to the database to use</param>
    ''' <param name="stTransaction">Transaction to use for the database command</param>
    ''' <param name="lngfldBatchProductTemplateID">Value for the fldBatchProductTemplateID parameter used to delete the row</param>
    ''' <param name="lngfldBatchProductTemplateDetailsID">Value for the fldBatchProductTemplateDetailsID parameter used to delete the row</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchProductTemplateID As Int64, ByVal lngfldBatchProductTemplateDetailsID As Int64)

        Try

            ' Define the SQL DELETE statement
            Const strSQL As String = "DELETE FROM [BatchProductTemplateItems] " & _
                "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

            ' Define the command to perform the delete
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the parameters
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)

                ' Go for the gold
                cmdToExecute.ExecuteNonQuery()

                ' Clean up
            End Using

        Catch ex As Threading.ThreadAbortException

            ' Ignore thread-abort exceptions
            Throw

        Catch ex As Exception

            ' Handle errors in this tier that should be passed up the chain
            Throw New ApplicationException("clsDbBatchProductTemplateItems.Delete: Error deleting data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete one or more rows from the database using custom SQL WHERE clause and arbitrary parameters
    ''' </summary>
    ''' <param name="scConnection">Connection to the database to use</param>
    ''' <param name="stTransaction">Transaction to use for the database command</param>
    ''' <param name="aspParams">Array of SqlParameter objects to be used to select the rows</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            ' Define the SQL DELETE statement
            Dim strCriteria As New List(Of String)
            ' With no parameters, no WHERE clause is added and every row in the table is deleted.
            ' Parameter names double as column names, as in the overload without a connection.
            Dim strSQL As String = "DELETE FROM [BatchProductTemplateItems]"

            ' Add any requested parameters
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                strCriteria.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
            Next

            ' Add the selection criteria
            If strCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(strCriteria.ToArray, " AND ")
            End If

            ' Define the command to delete the rows
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Fill out the parameters
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Go for the gold
                cmdToExecute.ExecuteNonQuery()

                ' Clean up
            End Using

        Catch ex As Threading.ThreadAbortException

            ' Ignore thread-abort exceptions
            Throw

        Catch ex As Exception

            ' Handle errors in this tier that should be passed up the chain
            Throw New ApplicationException("clsDbBatchProductTemplateItems.Delete: Error deleting data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Utility Methods (Partial)"

    ''' <summary>
    ''' Return a single row of data from a data table based on arbitrary parameters
    ''' </summary>
    ''' <param name="dtTable">Data table to be searched</param>
    ''' <param name="aspParams">Array of SqlParameter objects to be used to select the row</param>
    ''' <returns>Matching row from the table, or a null if not found</returns>
    ''' <remarks>Only returns the first row based on the select parameters</remarks>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtBatchProductTemplateItems, ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchProductTemplateItems

        ' Define the filtering criteria
        Dim strCriteria As New List(Of String)
        Try

            ' Create the filter
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' Strings are tested before IsNumeric, so a numeric-looking string such as "012"
                ' stays a quoted string comparison and keeps its leading zero. Single quotes are
                ' doubled for the DataTable filter syntax, so O'Brien becomes 'O''Brien'.
                If TypeOf objParam.Value Is String Then
                    strCriteria.Add(objParam.ParameterName.Substring(1) & " = '" & CStr(objParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf objParam.Value Is Boolean Then
                    strCriteria.Add(objParam.ParameterName.Substring(1) & " = " & CStr(CBool(objParam.Value)))
                ElseIf TypeOf objParam.Value Is DateTime Then
                    strCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, objParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", objParam.Value))
                ElseIf IsNumeric(objParam.Value) Then
                    ' Invariant culture keeps '.' as the decimal separator whatever the machine's
                    ' culture, so 2.5 gives "fldBatchProductTemplateQuantity = 2.5" and not "2,5".
                    strCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, objParam.ParameterName.Substring(1) & " = {0}", objParam.Value))
                ElseIf TypeOf objParam.Value Is Guid Then
                    strCriteria.Add(objParam.ParameterName.Substring(1) & " = '" & objParam.Value.ToString() & "'")
                Else
                    ' A Nothing or DBNull value lands here. Nothing fails on GetType and DBNull is
                    ' rejected, so either way the call ends in an ApplicationException, and NULL
                    ' columns cannot be matched through this filter.
                    Throw New ApplicationException("Cannot select by data type '" & objParam.Value.GetType.ToString & "' on field [" & objParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters the filter is an empty string, which DataTable.Select treats as
            ' no filter, so the first row of the whole table is returned. The criteria are joined
            ' with AND, so every parameter must match.
            Dim drResults() As clsDrBatchProductTemplateItems = CType(dtTable.Select(String.Join(" AND ", strCriteria.ToArray)), clsDrBatchProductTemplateItems())
            If drResults Is Nothing OrElse drResults.Length = 0 Then
                Return Nothing
            Else
                ' When several rows match, only the first in the order Select returns them is
                ' used.
                Return drResults(0)
            End If

        Catch ex As Threading.ThreadAbortException

            ' Ignore thread-abort exceptions
            Throw

        Catch ex As Exception

            ' Handle errors in this tier that should be passed up the chain
            Throw New ApplicationException("clsDbBatchProductTemplateItems.LookupDataRowFromTable: Error filtering data in table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Return one or more rows of data from a data table based on arbitrary parameters
    ''' </summary>
    ''' <param name="dtTable">Data table to be searched</param>
    ''' <param name="aspParams">Array of SqlParameter objects to be used to select the row</param>
    ''' <returns>Matching data table, or a 0-row table if not found</returns>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtBatchProductTemplateItems, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplateItems

        Dim dtResult As clsDtBatchProductTemplateItems
        Dim strCriteria As New List(Of String)
        Try

            ' Create the filter
            dtResult = New clsDtBatchProductTemplateItems
            For Each objParam As SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                If TypeOf objParam.Value Is String Then
                    strCriteria.Add(objParam.ParameterName.Substring(1) & " = '" & CStr(objParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf objParam.Value Is Boolean Then
                    strCriteria.Add(objParam.ParameterName.Substring(1) & " = " & CStr(CBool(objParam.Value)))
                ElseIf TypeOf objParam.Value Is DateTime Then
                    strCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, objParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", objParam.Value))
                ElseIf IsNumeric(objParam.Value) Then
                    strCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, objParam.ParameterName.Substring(1) & " = {0}", objParam.Value))
                ElseIf TypeOf objParam.Value Is Guid Then
                    strCriteria.Add(objParam.ParameterName.Substring(1) & " = '" & objParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & objParam.Value.GetType.ToString & "' on field [" & objParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters the filter is empty and every row of dtTable is copied.
            Dim drResults() As clsDrBatchProductTemplateItems = CType(dtTable.Select(String.Join(" AND ", strCriteria.ToArray)), clsDrBatchProductTemplateItems())
            If drResults IsNot Nothing Then
                For Each drSource As clsDrBatchProductTemplateItems In drResults
                    ' ImportRow copies each row, with its values and RowState, into the new table.
                    ' Edits made to the result do not reach dtTable.
                    dtResult.ImportRow(drSource)
                Next
            End If

        Catch ex As Threading.ThreadAbortException

            ' Ignore thread-abort exceptions
            Throw

        Catch ex As Exception

            ' Handle errors in this tier that should be passed up the chain
            Throw New ApplicationException("clsDbBatchProductTemplateItems.LookupDataTableFromTable: Error filtering data in table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

        ' Return the result
        Return dtResult

    End Function

#End Region

#Region "Parameter Factory Methods"

    ''' <summary>
    ''' Define the fldBatchProductTemplateID parameter for SQL commands
    ''' </summary>
    ''' <param name="lngfldBatchProductTemplateID">Value to be used for the parameter</param>
    ''' <returns>SqlParameter initialized for the field</returns>
    Friend Shared Function ParamfldBatchProductTemplateID(ByVal lngfldBatchProductTemplateID As Int64) As SqlParameter
        ' The value is typed BigInt explicitly, matching what AddWithValue infers from Int64 in
        ' the key-based methods.
        Return New SqlParameter With {.ParameterName = "@fldBatchProductTemplateID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldBatchProductTemplateID}
    End Function

    ''' <summary>
    ''' Define the fldBatchProductTemplateDetailsID parameter for SQL commands
    ''' </summary>
    ''' <param name="lngfldBatchProductTemplateDetailsID">Value to be used for the parameter</param>
    ''' <returns>SqlParameter initialized for the field</returns>
    Friend Shared Function ParamfldBatchProductTemplateDetailsID(ByVal lngfldBatchProductTemplateDetailsID As Int64) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldBatchProductTemplateDetailsID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldBatchProductTemplateDetailsID}
    End Function

    ''' <summary>
    ''' Define the fldProductCode parameter for SQL commands
    ''' </summary>
    ''' <param name="strfldProductCode">Value to be used for the parameter</param>
    ''' <returns>SqlParameter initialized for the field</returns>
    Friend Shared Function ParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
        ' No Size is set, so the parameter size is taken from the length of the value.
        Return New SqlParameter With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldProductCode}
    End Function
    ''' <summary>
    ''' Define the fldProductCode parameter for SQL comparisons using LIKE
    ''' </summary>
    ''' <param name="strfldProductCode">Value to be used for the parameter</param>
    ''' <returns>SqlParameter initialized for the field</returns>
    ''' <remarks>Embeds the value in %..% for use in SQL LIKE comparisons and replaces "[", "%" and "_" with "[[]", "[%]"
    ''' and "[_]" in the value</remarks>
    Friend Shared Function LikeParamfldProductCode(ByVal strfldProductCode As String) As SqlParameter
        ' '[', '%' and '_' are bracketed, so a literal percent sign in the code is matched as itself:
        ' "AB%1" becomes "%AB[%]1%". strfldProductCode must not be Nothing, since Replace is
        ' called on it. The parameter shares its name with ParamfldProductCode, so the two cannot
        ' go into one command. The Delete overloads compare with "=", so this value only works in
        ' SQL that uses LIKE.
        Return New SqlParameter With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProductCode) & "%"}
    End Function

    ''' <summary>
    ''' Define the fldBatchProductTemplateQuantity parameter for SQL commands
    ''' </summary>
    ''' <param name="decfldBatchProductTemplateQuantity">Value to be used for the parameter</param>
    ''' <returns>SqlParameter initialized for the field</returns>
    Friend Shared Function ParamfldBatchProductTemplateQuantity(ByVal decfldBatchProductTemplateQuantity As Decimal) As SqlParameter
        ' Money holds four decimal places and a range of about plus or minus 922 trillion; a value
        ' outside that range fails.
        Return New SqlParameter With {.ParameterName = "@fldBatchProductTemplateQuantity", .SqlDbType = SqlDbType.Money, .Value = decfldBatchProductTemplateQuantity}
    End Function

    ''' <summary>
    ''' Define the fldBatchProductTemplateWeight parameter for SQL commands
    ''' </summary>
    ''' <param name="decfldBatchProductTemplateWeight">Value to be used for the parameter</param>
    ''' <returns>SqlParameter initialized for the field</returns>
    Friend Shared Function ParamfldBatchProductTemplateWeight(ByVal decfldBatchProductTemplateWeight As Decimal) As SqlParameter
        ' Money holds four decimal places and a range of about plus or minus 922 trillion, as for
        ' the quantity.
        Return New SqlParameter With {.ParameterName = "@fldBatchProductTemplateWeight", .SqlDbType = SqlDbType.Money, .Value = decfldBatchProductTemplateWeight}
    End Function

    ''' <summary>
    ''' Define the BatchProductTemplateItemTotal parameter for SQL commands
    ''' </summary>
    ''' <param name="decBatchProductTemplateItemTotal">Value to be used for the parameter</param>
    ''' <returns>SqlParameter initialized for the field</returns>
    Friend Shared Function ParamBatchProductTemplateItemTotal(ByVal decBatchProductTemplateItemTotal As Decimal?) As SqlParameter
        Dim objParam As New SqlParameter()
        objParam.ParameterName = "@BatchProductTemplateItemTotal"
        objParam.SqlDbType = SqlDbType.Decimal
        ' Nothing is sent as DBNull, which SQL Server reads as NULL. In the Delete overloads this
        ' yields "[BatchProductTemplateItemTotal] = @BatchProductTemplateItemTotal" with a NULL
        ' value, which matches no rows under the default ANSI_NULLS setting.
        If decBatchProductTemplateItemTotal Is Nothing Then
            objParam.Value = DBNull.Value
        Else
            objParam.Value = decBatchProductTemplateItemTotal
        End If
        Return objParam
    End Function

#End Region

#Region "Data Table and Row Definitions"

    ''' <summary>
    ''' Represents a strongly typed in-memory cache of data related to table BatchProductTemplateItems
    ''' </summary>
    Partial Friend Class clsDtBatchProductTemplateItems
        Inherits TypedTableBase(Of clsDrBatchProductTemplateItems)

#Region "Column Variables"

#End Region

#Region "Constructors"

        Public Sub New()
            MyBase.New()

            ' Set the table name and initialize the class
            Me.TableName = "BatchProductTemplateItems"
            ' BeginInit defers column and constraint setup until EndInit, so InitClass is applied
            ' as one step.
            Me.BeginInit()
            InitClass()
            Me.EndInit()

        End Sub
        ''' <summary>
        ''' Only table settings are copied here, never columns or rows. table must belong to a
        ''' DataSet, because its DataSet's properties are read. Settings that equal the DataSet's
        ''' are left at their defaults.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()

            ' Set the table name and case sensitivity in line with the origin table
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity

        End Sub
        ''' <summary>
        ''' InitVars must run after MyBase.New, once the serialized table has been restored.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)

            ' Make sure the class is ready to go
            InitVars()

        End Sub

#End Region

#Region "Column Accessor Properties"

        ''' <summary>
        ''' Each accessor returns its field as it stands, which is Nothing until the column has been
        ''' assigned during initialisation.
        ''' </summary>
        Public ReadOnly Property fldBatchProductTemplateIDColumn() As DataColumn
            Get
                Return m_dcfldBatchProductTemplateID
            End Get
        End Property
        Public ReadOnly Property fldBatchProductTemplateDetailsIDColumn() As DataColumn
            Get
                Return m_dcfldBatchProductTemplateDetailsID
            End Get
        End Property
        Public ReadOnly Property fldProductCodeColumn() As DataColumn
            Get
                Return m_dcfldProductCode
            End Get
        End Property
        Public ReadOnly Property fldBatchProductTemplateQuantityColumn() As DataColumn
            Get
                Return m_dcfldBatchProductTemplateQuantity
            End Get
        End Property
        Public ReadOnly Property fldBatchProductTemplateWeightColumn() As DataColumn
            Get
                Return m_dcfldBatchProductTemplateWeight
            End Get
        End Property
        Public ReadOnly Property BatchProductTemplateItemTotalColumn() As DataColumn
            Get
                Return m_dcBatchProductTemplateItemTotal
            End Get
        End Property

#End Region

#Region "Data Access Methods (Partial)"

        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count includes rows in the Deleted state until AcceptChanges removes them.
                Return Me.Rows.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrBatchProductTemplateItems
            Get
                ' A bad index throws IndexOutOfRangeException. CType throws InvalidCastException
                ' if the row is not a clsDrBatchProductTemplateItems.
                Return CType(Me.Rows(index), clsDrBatchProductTemplateItems)
            End Get
        End Property
        Public Event BatchProductTemplateItemsRowChanging As BatchProductTemplateItemsRowChangeEventHandler
        Public Event BatchProductTemplateItemsRowChanged As BatchProductTemplateItemsRowChangeEventHandler

#End Region

    End Class

#End Region

End Class
