Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosReceiptOptions

    ''' <summary>
    ''' Returns a single record from the table "PosReceiptOptions" as a data set.
    ''' </summary>
    ''' <param name="scConnection">Required. An SqlConnection object to be used to connect to an SQL server database.</param>
    ''' <param name="strReceiptName">Required. A <see cref="System.String"/> representing a valid value for the field "ReceiptName" of the target record.</param>
    ''' <param name="strReceiptOptionName">Required. A <see cref="System.String"/> representing a valid value for the field "ReceiptOptionName" of the target record.</param>
    ''' <returns>A clsDsPosReceiptOptions data set object that contains the requested data.</returns>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal strReceiptName As String, ByVal strReceiptOptionName As String) As clsDsPosReceiptOptions
        ' The ThreadAbortException clause must stay ahead of the general one, because Catch
        ' clauses are tried in order. Every other failure, including the ones raised inside this
        ' block, reaches the caller as an ApplicationException with the original as
        ' InnerException.
        Try
            Dim strSql As String = "SELECT" _
                    & " [ReceiptName]" _
                    & ", [ReceiptOptionName]" _
                    & ", [ReceiptOptionSortOrder]" _
                    & ", [ReceiptOptionValue]" _
                    & " FROM [PosReceiptOptions]" _
                    & " WHERE [ReceiptName] = @ReceiptName" _
                    & " AND [ReceiptOptionName] = @ReceiptOptionName"
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                ' This is 30 seconds, the same as the SqlCommand default. A query that runs longer
                ' raises a SqlException, which is wrapped below.
                scCommand.CommandTimeout = 30
                'SELECT parameters
                scCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                ' A Nothing argument leaves the parameter without a value. The command then fails
                ' instead of matching NULL, and the failure reaches the caller wrapped in
                ' ApplicationException.
                scCommand.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Populate the dataset
                    Dim ds As New clsDsPosReceiptOptions
                    ' Fill writes into the data set table named "PosReceiptOptions". If the data
                    ' set holds no table of that name, Fill adds a new untyped one. Fill opens
                    ' scConnection if it is closed and closes it again afterwards. An already open
                    ' connection is left open.
                    sdaAdapter.Fill(ds, "PosReceiptOptions")
                    Return ds
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'If running in ASP.NET, response.redirect will cause a ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so SqlException numbers and the
            ' stack stay available to callers.
            Throw New ApplicationException("clsDbPosReceiptOptions.GetRecord: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns zero or more records from the table "PosReceiptOptions" as a data set.
    ''' </summary>
    ''' <param name="scConnection">Required. An SqlConnection object to be used to connect to an SQL server database.</param>
    ''' <param name="aspParams">Optional. An SqlParameterSet object that defines the WHERE clause (number of records and selection criteria) for the query. pass Nothing to retrieve all records in the table </param>
    ''' <returns>A clsDsPosReceiptOptions data set object that contains the requested data.</returns>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceiptOptions
        Try
            ' Nothing, as the doc allows, reads every row like an empty list.
            If aspParams Is Nothing Then aspParams = New SqlParameter() {}
            Dim lstWhere As New List(Of String)
            Dim spThis As SqlParameter
            Dim strSql As String
            strSql = "SELECT" _
                & " [ReceiptName]" _
                & ", [ReceiptOptionName]" _
                & ", [ReceiptOptionSortOrder]" _
                & ", [ReceiptOptionValue]" _
                & " FROM [PosReceiptOptions]"
            'Construct the where clause
            For Each spThis In aspParams
                ' This check runs before any SQL is sent. Its exception is caught below and
                ' rethrown wrapped in a second ApplicationException.
                If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                ' The column name is the parameter name with every leading and trailing '@'
                ' removed, so "@ReceiptName" filters [ReceiptName]. A parameter named after no
                ' column of the table makes the server reject the query with an invalid column
                ' error.
                lstWhere.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThis.ParameterName)
            Next
            ' Clauses are joined with AND in the order the parameters were passed. With no
            ' parameters there is no WHERE clause, and every row comes back. Passing @ReceiptName
            ' and @ReceiptOptionSortOrder gives " WHERE [ReceiptName] = @ReceiptName AND
            ' [ReceiptOptionSortOrder] = @ReceiptOptionSortOrder".
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                'SELECT parameters
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Populate the dataset
                    Dim ds As New clsDsPosReceiptOptions
                    sdaAdapter.Fill(ds, "PosReceiptOptions")
                    Return ds
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'If running in ASP.NET, response.redirect will cause a ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetRecord: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns zero or more records from the table "PosReceiptOptions" as a data set.
    ''' </summary>
    ''' <param name="scConnection">Required. An SqlConnection object to be used to connect to an SQL server database.</param>
    ''' <param name="aspParams">Optional. An SqlParameterSet object that defines the WHERE clause (number of records and selection criteria) for the query. pass Nothing to retrieve all records in the table </param>
    ''' <returns>A clsDsPosReceiptOptions data set object that contains the requested data.</returns>
    Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosReceiptOptions
        Try
            ' Nothing, as the doc allows, reads every row like an empty list.
            If aspParams Is Nothing Then aspParams = New SqlParameter() {}
            Dim lstWhere As New List(Of String)
            Dim spThis As SqlParameter
            Dim strSql As String
            strSql = "SELECT" _
                & " [ReceiptName]" _
                & ", [ReceiptOptionName]" _
                & ", [ReceiptOptionSortOrder]" _
                & ", [ReceiptOptionValue]" _
                & " FROM [PosReceiptOptions]"
            'Construct the where clause
            For Each spThis In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                ' Only String values use LIKE, so the caller supplies any wildcards. "Front%"
                ' matches every value starting with "Front". Underscores and square brackets
                ' inside the string also act as LIKE wildcards. Numbers, DBNull and Nothing values
                ' fall through to an exact comparison.
                If TypeOf spThis.Value Is String Then
                    lstWhere.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spThis.ParameterName)
                Else
                    lstWhere.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThis.ParameterName)
                End If
            Next
            ' With @ReceiptName set to "Main%" and @ReceiptOptionSortOrder set to 2 this gives "
            ' WHERE [ReceiptName] LIKE @ReceiptName AND [ReceiptOptionSortOrder] =
            ' @ReceiptOptionSortOrder".
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                'SELECT parameters
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Populate the dataset
                    Dim ds As New clsDsPosReceiptOptions
                    sdaAdapter.Fill(ds, "PosReceiptOptions")
                    Return ds
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'If running in ASP.NET, response.redirect will cause a ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetRecord: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a single record from the table "PosReceiptOptions" as a datarow.
    ''' </summary>
    ''' <param name="scConnection">Required. An SqlConnection object to be used to connect to an SQL server database.</param>
    ''' <param name="stTransaction">Required. An SqlTransaction object used to tie the command to a transaction.</param>
    ''' <returns>A clsDrPosReceiptOptions data row object that contains the first of possibly multiple records that match the requested data if any; otherwise null.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDbPosReceiptOptions.clsDrPosReceiptOptions
        ' This stays Nothing when the query returns no rows, and Nothing is what the caller
        ' receives.
        Dim drSelected As clsDrPosReceiptOptions = Nothing
        Try
            Dim strSql As String = "SELECT" _
                    & " [ReceiptName]" _
                    & ", [ReceiptOptionName]" _
                    & ", [ReceiptOptionSortOrder]" _
                    & ", [ReceiptOptionValue]" _
                    & " FROM [PosReceiptOptions]"
            ' The command must carry the transaction when scConnection has one pending. SqlClient
            ' rejects a command on that connection without it, and it also rejects a transaction
            ' that belongs to another connection.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Populate a temporary data table
                    Using dtPosReceiptOptions As New clsDtPosReceiptOptions
                        sdaAdapter.Fill(dtPosReceiptOptions)
                        If dtPosReceiptOptions.Rows.Count > 0 Then
                            ' This query has no ORDER BY, so the server does not define which row
                            ' comes first, and any row of the table may be returned. The cast
                            ' needs the table to create clsDrPosReceiptOptions rows. Otherwise an
                            ' InvalidCastException is raised and wrapped below.
                            drSelected = DirectCast(dtPosReceiptOptions.Rows(0), clsDrPosReceiptOptions)
                        End If
                    End Using
                End Using
            End Using
            Return drSelected
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'If running in ASP.NET, response.redirect will cause a ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataRow: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a single record from the table "PosReceiptOptions" as a data row.
    ''' </summary>
    ''' <param name="scConnection">Required. An SqlConnection object to be used to connect to an SQL server database.</param>
    ''' <param name="stTransaction">Required. An SqlTransaction object used to tie the command to a transaction.</param>
    ''' <param name="aspParams">Optional. An SqlParameterSet object that defines the WHERE clause (number of records and selection criteria) for the query. Pass Nothing to use all records </param>
    ''' <returns>A clsDrPosReceiptOptions data row object that contains the requested data.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbPosReceiptOptions.clsDrPosReceiptOptions
        Dim drSelected As clsDrPosReceiptOptions = Nothing
        Try
            Dim lstWhere As New List(Of String)
            Dim spThis As SqlParameter
            Dim strSql As String
            strSql = "SELECT" _
                    & " [ReceiptName]" _
                    & ", [ReceiptOptionName]" _
                    & ", [ReceiptOptionSortOrder]" _
                    & ", [ReceiptOptionValue]" _
                    & " FROM [PosReceiptOptions]"
            'Construct the where clause. Assumes that the parameter name is the same as the field name
            For Each spThis In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                ' This is the same mapping as in GetRecord: the parameter name without its '@'
                ' must equal a column name. With no parameters every row qualifies.
                lstWhere.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThis.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                'SELECT parameters
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Populate a temporary data table
                    Using dtPosReceiptOptions As New clsDtPosReceiptOptions
                        sdaAdapter.Fill(dtPosReceiptOptions)
                        If dtPosReceiptOptions.Rows.Count > 0 Then
                            ' When several rows match, only the first is kept. With no ORDER BY,
                            ' which one that is is not fixed.
                            drSelected = DirectCast(dtPosReceiptOptions.Rows(0), clsDrPosReceiptOptions)
                        End If
                    End Using
                End Using
            End Using
            Return drSelected
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'If running in ASP.NET, response.redirect will cause a ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataRow: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a single record from the table "PosReceiptOptions" as a data row.
    ''' </summary>
    ''' <param name="scConnection">Required. An SqlConnection object to be used to connect to an SQL server database.</param>
    ''' <param name="stTransaction">Required. An SqlTransaction object used to tie the command to a transaction.</param>
    ''' <param name="aspParams">Optional. An SqlParameterSet object that defines the WHERE clause (number of records and selection criteria) for the query. Pass Nothing to use all records </param>
    ''' <returns>A clsDrPosReceiptOptions data row object that contains the requested data.</returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbPosReceiptOptions.clsDrPosReceiptOptions
        Dim drSelected As clsDrPosReceiptOptions = Nothing
        Try
            Dim lstWhere As New List(Of String)
            Dim spThis As SqlParameter
            Dim strSql As String
            strSql = "SELECT" _
                    & " [ReceiptName]" _
                    & ", [ReceiptOptionName]" _
                    & ", [ReceiptOptionSortOrder]" _
                    & ", [ReceiptOptionValue]" _
                    & " FROM [PosReceiptOptions]"
            'Construct the where clause. Assumes that the parameter name is the same as the field name
            For Each spThis In aspParams
                ' An ApplicationException raised here is also rewrapped by the general catch
                ' below.
                If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                If TypeOf spThis.Value Is String Then
                    ' A String value is a LIKE pattern, so "Main%" matches any name starting with
                    ' "Main". Any other value type is compared exactly.
                    lstWhere.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spThis.ParameterName)
                Else
                    lstWhere.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThis.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                'SELECT parameters
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Populate a temporary data table
                    Using dtPosReceiptOptions As New clsDtPosReceiptOptions
                        sdaAdapter.Fill(dtPosReceiptOptions)
                        If dtPosReceiptOptions.Rows.Count > 0 Then
                            ' With a pattern filter several rows can match easily, and the one
                            ' returned is whichever the server sends first.
                            drSelected = DirectCast(dtPosReceiptOptions.Rows(0), clsDrPosReceiptOptions)
                        End If
                    End Using
                End Using
            End Using
            Return drSelected
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'If running in ASP.NET, response.redirect will cause a ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataRow: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a single row from the table "PosReceiptOptions" as a data row.
    ''' </summary>
    ''' <param name="scConnection">Required. An SqlConnection object to be used to connect to an SQL server database.</param>
    ''' <param name="stTransaction">Required. An SqlTransaction object used to tie the command to a transaction.</param>
    ''' <param name="strReceiptName">Required. A <see cref="System.String"/> representing a valid value for the field "ReceiptName" of the target record.</param>
    ''' <param name="strReceiptOptionName">Required. A <see cref="System.String"/> representing a valid value for the field "ReceiptOptionName" of the target record.</param>
    ''' <returns>A clsDrPosReceiptOptions data row object that contains the requested data.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strReceiptName As String, ByVal strReceiptOptionName As String) As clsDbPosReceiptOptions.clsDrPosReceiptOptions
        Dim drSelected As clsDrPosReceiptOptions = Nothing
        Try
            Dim strSql As String = "SELECT" _
                    & " [ReceiptName]" _
                    & ", [ReceiptOptionName]" _
                    & ", [ReceiptOptionSortOrder]" _
                    & ", [ReceiptOptionValue]" _
                    & " FROM [PosReceiptOptions]" _
                    & " WHERE [ReceiptName] = @ReceiptName" _
                    & " AND [ReceiptOptionName] = @ReceiptOptionName"
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                'SELECT parameters
                scCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                ' As in GetRecord, a Nothing argument leaves the parameter unset and makes the
                ' command fail rather than return Nothing.
                scCommand.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Populate a temporary data table
                    Using dtPosReceiptOptions As New clsDtPosReceiptOptions
                        sdaAdapter.Fill(dtPosReceiptOptions)
                        If dtPosReceiptOptions.Rows.Count > 0 Then
                            ' The first row is the only match when ReceiptName and
                            ' ReceiptOptionName together are unique in the table. Otherwise any
                            ' one of the matches may come back.
                            drSelected = DirectCast(dtPosReceiptOptions.Rows(0), clsDrPosReceiptOptions)
                        End If
                    End Using
                End Using
            End Using
            Return drSelected
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'If running in ASP.NET, response.redirect will cause a ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataRow: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all records from the table "PosReceiptOptions" as a datatable.
    ''' </summary>
    ''' <param name="scConnection">Required. An SqlConnection object to be used to connect to an SQL server database.</param>
    ''' <param name="stTransaction">Required. An SqlTransaction object used to tie the command to a transaction.</param>
    ''' <returns>A clsDtPosReceiptOptions data table object that contains the requested data.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtPosReceiptOptions
        Try
            Dim strSql As String = "SELECT" _
                    & " [ReceiptName]" _
                    & ", [ReceiptOptionName]" _
                    & ", [ReceiptOptionSortOrder]" _
                    & ", [ReceiptOptionValue]" _
                    & " FROM [PosReceiptOptions]"
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Populate the data table
                    Dim dt As New clsDtPosReceiptOptions
                    ' A new table is built for every call, so rows from earlier reads are never
                    ' mixed in. An empty table, never Nothing, is returned when the table has no
                    ' rows.
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'If running in ASP.NET, response.redirect will cause a ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns records from the table "PosReceiptOptions" as a datatable.
    ''' </summary>
    ''' <param name="scConnection">Required. An SqlConnection object to be used to connect to an SQL server database.</param>
    ''' <param name="stTransaction">Required. An SqlTransaction object used to tie the command to a transaction.</param>
    ''' <returns>A clsDtPosReceiptOptions data table object that contains the requested data.</returns>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtPosReceiptOptions
        Try
            Dim strSql As String = "SELECT" _
                    & " [ReceiptName]" _
                    & ", [ReceiptOptionName]" _
                    & ", [ReceiptOptionSortOrder]" _
                    & ", [ReceiptOptionValue]" _
                    & " FROM [PosReceiptOptions] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Populate the data table
                    Dim dt As New clsDtPosReceiptOptions
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'If running in ASP.NET, response.redirect will cause a ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns zero or more records from the table "PosReceiptOptions" as a datatable.
    ''' </summary>
    ''' <param name="scConnection">Required. An SqlConnection object to be used to connect to an SQL server database.</param>
    ''' <param name="stTransaction">Required. An SqlTransaction object used to tie the command to a transaction.</param>
    ''' <param name="aspParams">Optional. An SqlParameterSet object that defines the WHERE clause (number of records and selection criteria) for the query. Pass Nothing to use all records </param>
    ''' <returns>A clsDtPosReceiptOptions data table object that contains the requested data.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosReceiptOptions
        Try
            Dim lstWhere As New List(Of String)
            Dim spThis As SqlParameter
            Dim strSql As String
            strSql = "SELECT" _
                    & " [ReceiptName]" _
                    & ", [ReceiptOptionName]" _
                    & ", [ReceiptOptionSortOrder]" _
                    & ", [ReceiptOptionValue]" _
                    & " FROM [PosReceiptOptions]"
            'Construct the where clause. Assumes that the parameter name is the same as the field name
            For Each spThis In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                ' A DBNull value matches no rows, because "=" never compares true with NULL under
                ' the default ANSI_NULLS setting.
                lstWhere.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThis.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                'SELECT parameters
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Populate the data table
                    Dim dt As New clsDtPosReceiptOptions
                    sdaAdapter.Fill(dt)
                    ' An empty table, not Nothing, is returned when no row matches the filters.
                    Return dt
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'If running in ASP.NET, response.redirect will cause a ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns zero or more records from the table "PosReceiptOptions" as a datatable.
    ''' </summary>
    ''' <param name="scConnection">Required. An SqlConnection object to be used to connect to an SQL server database.</param>
    ''' <param name="stTransaction">Required. An SqlTransaction object used to tie the command to a transaction.</param>
    ''' <param name="aspParams">Optional. An SqlParameterSet object that defines the WHERE clause (number of records and selection criteria) for the query. Pass Nothing to use all records </param>
    ''' <returns>A clsDtPosReceiptOptions data table object that contains the requested data.</returns>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosReceiptOptions
        Try
            Dim lstWhere As New List(Of String)
            Dim spThis As SqlParameter
            Dim strSql As String
            strSql = "SELECT" _
                    & " [ReceiptName]" _
                    & ", [ReceiptOptionName]" _
                    & ", [ReceiptOptionSortOrder]" _
                    & ", [ReceiptOptionValue]" _
                    & " FROM [PosReceiptOptions]"
            'Construct the where clause. Assumes that the parameter name is the same as the field name
            For Each spThis In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                ' Equality only. Use GetDataTableLikeSort when string values should be treated as
                ' patterns.
                lstWhere.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThis.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' ORDER BY has to follow the WHERE clause in SQL, so this append stays after the WHERE
            ' text is added.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                'SELECT parameters
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Populate the data table
                    Dim dt As New clsDtPosReceiptOptions
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'If running in ASP.NET, response.redirect will cause a ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns zero or more records from the table "PosReceiptOptions" as a datatable.
    ''' </summary>
    ''' <param name="scConnection">Required. An SqlConnection object to be used to connect to an SQL server database.</param>
    ''' <param name="stTransaction">Required. An SqlTransaction object used to tie the command to a transaction.</param>
    ''' <param name="aspParams">Optional. An SqlParameterSet object that defines the WHERE clause (number of records and selection criteria) for the query. Pass Nothing to use all records </param>
    ''' <returns>A clsDtPosReceiptOptions data table object that contains the requested data.</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosReceiptOptions
        Try
            Dim lstWhere As New List(Of String)
            Dim spThis As SqlParameter
            Dim strSql As String
            strSql = "SELECT" _
                    & " [ReceiptName]" _
                    & ", [ReceiptOptionName]" _
                    & ", [ReceiptOptionSortOrder]" _
                    & ", [ReceiptOptionValue]" _
                    & " FROM [PosReceiptOptions]"
            'Construct the where clause. Assumes that the parameter name is the same as the field name
            For Each spThis In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                If TypeOf spThis.Value Is String Then
                    ' String values here are LIKE patterns, while everything else is compared with
                    ' "=". Exact names still match when they hold no '%', '_' or '['.
                    lstWhere.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spThis.ParameterName)
                Else
                    lstWhere.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThis.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                'SELECT parameters
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Populate the data table
                    Dim dt As New clsDtPosReceiptOptions
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'If running in ASP.NET, response.redirect will cause a ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns zero or more records from the table "PosReceiptOptions" as a datatable.
    ''' </summary>
    ''' <param name="scConnection">Required. An SqlConnection object to be used to connect to an SQL server database.</param>
    ''' <param name="stTransaction">Required. An SqlTransaction object used to tie the command to a transaction.</param>
    ''' <param name="aspParams">Optional. An SqlParameterSet object that defines the WHERE clause (number of records and selection criteria) for the query. Pass Nothing to use all records </param>
    ''' <returns>A clsDtPosReceiptOptions data table object that contains the requested data.</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosReceiptOptions
        Try
            Dim lstWhere As New List(Of String)
            Dim spThis As SqlParameter
            Dim strSql As String
            strSql = "SELECT" _
                    & " [ReceiptName]" _
                    & ", [ReceiptOptionName]" _
                    & ", [ReceiptOptionSortOrder]" _
                    & ", [ReceiptOptionValue]" _
                    & " FROM [PosReceiptOptions]"
            'Construct the where clause. Assumes that the parameter name is the same as the field name
            For Each spThis In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                If TypeOf spThis.Value Is String Then
                    lstWhere.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spThis.ParameterName)
                Else
                    lstWhere.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThis.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' This must come after the WHERE text, for the same reason as in GetDataTableSort. An
            ' invalid order list is rejected before the server is contacted.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                'SELECT parameters
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Populate the data table
                    Dim dt As New clsDtPosReceiptOptions
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'If running in ASP.NET, response.redirect will cause a ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a single record from the table "PosReceiptOptions" as a datatable.
    ''' </summary>
    ''' <param name="scConnection">Required. An SqlConnection object to be used to connect to an SQL server database.</param>
    ''' <param name="stTransaction">Required. An SqlTransaction object used to tie the command to a transaction.</param>
    ''' <param name="strReceiptName">Required. A <see cref="System.String"/> representing a valid value for the field "ReceiptName" of the target record.</param>
    ''' <param name="strReceiptOptionName">Required. A <see cref="System.String"/> representing a valid value for the field "ReceiptOptionName" of the target record.</param>
    ''' <returns>A clsDtPosReceiptOptions data table object that contains the requested data.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strReceiptName As String, ByVal strReceiptOptionName As String) As clsDtPosReceiptOptions
        Try
            Dim strSql As String = "SELECT" _
                    & " [ReceiptName]" _
                    & ", [ReceiptOptionName]" _
                    & ", [ReceiptOptionSortOrder]" _
                    & ", [ReceiptOptionValue]" _
                    & " FROM [PosReceiptOptions]" _
                    & " WHERE [ReceiptName] = @ReceiptName" _
                    & " AND [ReceiptOptionName] = @ReceiptOptionName"
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                'SELECT parameters
                scCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)
                ' A Nothing argument here makes the command fail instead of matching NULL. The
                ' error is wrapped below.
                scCommand.Parameters.AddWithValue("@ReceiptOptionName", strReceiptOptionName)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Populate the data table
                    Dim dt As New clsDtPosReceiptOptions
                    ' This returns zero rows or one row when ReceiptName and ReceiptOptionName
                    ' together are unique, and an empty table rather than Nothing when nothing
                    ' matches.
                    sdaAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            'If running in ASP.NET, response.redirect will cause a ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosReceiptOptions.GetDataTable: Error retrieving data from table ""PosReceiptOptions"": " & ex.Message, ex)
        End Try
    End Function

End Class
