Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbOrderTemplatesDetails

#Region " Methods "

#Region " Select "

    ''' <summary>
    ''' Wrapper for GetDataSet() with an extra string parameter to specify a sort order
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplatesDetails
        ' Any failure comes back as an ApplicationException that holds the original as its
        ' InnerException. ThreadAbortException is caught first and rethrown as it is, so it never
        ' gets wrapped.
        Try
            ' Declare return value
            Dim dsReturn As clsRalbetoDsOrderTemplatesDetails
            ' Declare the SELECT statement to use to retrieve the records
            Dim strSQLQuery As String
            ' The column list is fixed, so the DataSet always receives these six columns in this
            ' order, whatever filter is applied.
            strSQLQuery = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            ' Declare list for storing the filter to apply to the query
            Dim lstFilter As New List(Of String)
            Dim spParam As SqlParameter
            ' Passing Nothing in place of the parameter array makes For Each fail with a
            ' NullReferenceException, which the handler below wraps. Passing no parameters at all
            ' is allowed.
            For Each spParam In aspParams
                ' A name without the leading '@' is not a SQL variable, so it is rejected before
                ' any SQL is built. The exception is wrapped by the handler below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The parameter name without its '@' becomes the column name, so every name must
                ' be '@' followed by a column of [OrderTemplatesDetails]. For example,
                ' "@ProductID" gives "[ProductID] = @ProductID". Trim also removes any '@' at the
                ' end of the name.
                lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            ' If there are any filter conditions then concatenate them on to the SQL statement
            If lstFilter.Count > 0 Then
                ' The conditions are joined with AND, so a row must meet every filter. With no
                ' parameters no WHERE is added and the whole table is read. The ORDER BY below is
                ' appended after this clause, because SQL requires it to follow the WHERE.
                strSQLQuery &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If
            ' Append the "order by" clause to the SQL query
            strSQLQuery &= " ORDER BY " & CheckOrderBy(strOrderBy)
            ' Create the command to retrieve the records
            Using sqlCmdSelect As New SqlCommand(strSQLQuery, scConnection)
                ' CommandTimeout is in seconds. A query that runs longer than 15 seconds fails,
                ' and the handler below rethrows the failure as an ApplicationException.
                sqlCmdSelect.CommandTimeout = 15
                ' Set the command up to use the parameters passed to the method - this provides protection against SQL Injection attacks
                sqlCmdSelect.Parameters.AddRange(aspParams)
                ' After AddRange the parameters belong to this command's collection. A
                ' SqlParameter can sit in only one collection, so the same instances are not to be
                ' passed to another call.
                Using sdaData As New SqlDataAdapter(sqlCmdSelect)
                    ' Create strongly typed DataSet
                    dsReturn = New clsRalbetoDsOrderTemplatesDetails
                    ' Retrieve records and fill DataSet, setting a specific table name
                    sdaData.Fill(dsReturn, "OrderTemplatesDetails")
                End Using   ' sdaData
            End Using   ' sqlCmdSelect
            ' Return DataSet
            Return dsReturn
        Catch threadEx As System.Threading.ThreadAbortException
            ' Abort exception raised by "Post Build Checks"...
            Throw
        Catch sqlEx As Exception
            ' Some other exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: Error retrieving data from table ""OrderTemplatesDetails"": " & sqlEx.Message, sqlEx)
        End Try
    End Function    ' GetDataSetSort


    ''' <summary>
    ''' SELECT Records From [OrderTemplatesDetails] in a DataSet
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplatesDetails
        ' Works like GetRecordLike but has no sort. Row order is therefore whatever the server
        ' returns.
        Try
            ' Declare return value
            Dim dsReturn As clsRalbetoDsOrderTemplatesDetails
            ' Declare the SELECT statement to use to retrieve the records
            Dim strSQLQuery As String
            strSQLQuery = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            ' Declare list for storing the filter to apply to the query
            Dim lstFilter As New List(Of String)
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value becomes a LIKE pattern, so the caller supplies any % or _
                ' wildcards it wants. Any other type, DBNull included, is compared with =. For
                ' example, @ProductID = 5 and @OrderTemplateNote = "%urgent%" give "WHERE
                ' [ProductID] = @ProductID AND [OrderTemplateNote] LIKE @OrderTemplateNote".
                If TypeOf (spParam.Value) Is String Then
                    lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' If there are any filter conditions then concatenate them on to the SQL statement
            If lstFilter.Count > 0 Then
                strSQLQuery &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If
            ' Create the command to retrieve the records
            Using sqlCmdSelect As New SqlCommand(strSQLQuery, scConnection)
                sqlCmdSelect.CommandTimeout = 15
                ' Set the command up to use the parameters passed to the method - this provides protection against SQL Injection attacks
                sqlCmdSelect.Parameters.AddRange(aspParams)
                ' Fill puts the rows in the DataSet table with the given name and creates that
                ' table if none exists. It opens scConnection if it is closed and closes it again
                ' afterwards; a connection that is already open is left open.
                Using sdaData As New SqlDataAdapter(sqlCmdSelect)
                    ' Create strongly typed DataSet
                    dsReturn = New clsRalbetoDsOrderTemplatesDetails
                    ' Retrieve records and fill DataSet, setting a specific table name
                    sdaData.Fill(dsReturn, "OrderTemplatesDetails")
                End Using   ' sdaData
            End Using   ' sqlCmdSelect
            ' Return DataSet
            Return dsReturn
        Catch threadEx As System.Threading.ThreadAbortException
            ' Abort exception raised by "Post Build Checks"...
            Throw
        Catch sqlEx As Exception
            ' Some other exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: Error retrieving data from table ""OrderTemplatesDetails"": " & sqlEx.Message, sqlEx)
        End Try
    End Function    ' GetDataSetLike


    ''' <summary>
    ''' Wrapper for GetDataSetLike() with an extra string parameter to specify a sort order
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplatesDetails
        ' Combines the LIKE filtering of GetDataSetLike with a checked ORDER BY. The sort text is
        ' validated before the command is created.
        Try
            ' Declare return value
            Dim dsReturn As clsRalbetoDsOrderTemplatesDetails
            ' Declare the SELECT statement to use to retrieve the records
            Dim strSQLQuery As String
            strSQLQuery = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            ' Declare list for storing the filter to apply to the query
            Dim lstFilter As New List(Of String)
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same rule as the other Like methods: String values are matched with LIKE using
                ' the caller's wildcards, and everything else with =.
                If TypeOf (spParam.Value) Is String Then
                    lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' If there are any filter conditions then concatenate them on to the SQL statement
            If lstFilter.Count > 0 Then
                ' The ORDER BY below must come after this WHERE, so the two steps cannot swap
                ' places.
                strSQLQuery &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If
            ' Append the "order by" clause to the SQL query
            strSQLQuery &= " ORDER BY " & CheckOrderBy(strOrderBy)
            ' Create the command to retrieve the records
            Using sqlCmdSelect As New SqlCommand(strSQLQuery, scConnection)
                sqlCmdSelect.CommandTimeout = 15
                ' Set the command up to use the parameters passed to the method - this provides protection against SQL Injection attacks
                sqlCmdSelect.Parameters.AddRange(aspParams)
                Using sdaData As New SqlDataAdapter(sqlCmdSelect)
                    ' Create strongly typed DataSet
                    dsReturn = New clsRalbetoDsOrderTemplatesDetails
                    ' Retrieve records and fill DataSet, setting a specific table name
                    sdaData.Fill(dsReturn, "OrderTemplatesDetails")
                End Using   ' sdaData
            End Using   ' sqlCmdSelect
            ' Return DataSet
            Return dsReturn
        Catch threadEx As System.Threading.ThreadAbortException
            ' Abort exception raised by "Post Build Checks"...
            Throw
        Catch sqlEx As Exception
            ' Some other exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: Error retrieving data from table ""OrderTemplatesDetails"": " & sqlEx.Message, sqlEx)
        End Try
    End Function    ' GetDataSetLikeSort

    ''' <summary>
    ''' SELECT one record FROM [OrderTemplatesDetails]
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer) As clsRalbetoDsOrderTemplatesDetails
        ' Filters on OrderTemplateID and ProductID together. If no row matches, the returned
        ' DataSet holds an empty table rather than Nothing.
        Try
            ' Declare return value
            Dim dsReturn As clsRalbetoDsOrderTemplatesDetails
            ' Declare the SELECT statement to use to retrieve the record
            Dim strSQLQuery As String
            strSQLQuery = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            ' Create the command to retrieve the record
            Using sqlCmdSelect As New SqlCommand(strSQLQuery, scConnection)
                sqlCmdSelect.CommandTimeout = 15
                ' Set the command up to use the parameters passed to the method - this provides protection against SQL Injection attacks
                sqlCmdSelect.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                sqlCmdSelect.Parameters.AddWithValue("@ProductID", intProductID)
                Using sdaData As New SqlDataAdapter(sqlCmdSelect)
                    ' Create strongly typed DataSet
                    dsReturn = New clsRalbetoDsOrderTemplatesDetails
                    ' Retrieve record and fill DataSet, setting a specific table name
                    sdaData.Fill(dsReturn, "OrderTemplatesDetails")
                End Using   ' sdaData
            End Using   ' sqlCmdSelect
            ' Return DataSet
            Return dsReturn
        Catch threadEx As System.Threading.ThreadAbortException
            ' Abort exception raised by "Post Build Checks"...
            Throw
        Catch sqlEx As Exception
            ' Some other exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: Error retrieving data from table ""OrderTemplatesDetails"": " & sqlEx.Message, sqlEx)
        End Try
    End Function    ' GetDataSet

    ''' <summary>
    ''' Wrapper for GetDataSet() with an extra string parameter to specify a sort order
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer) As clsRalbetoDsOrderTemplatesDetails
        ' Same filter as GetDataSet with a checked sort added. An invalid sort order throws before
        ' any database call.
        Try
            ' Declare return value
            Dim dsReturn As clsRalbetoDsOrderTemplatesDetails
            ' Declare the SELECT statement to use to retrieve the record
            Dim strSQLQuery As String
            ' The sort text is joined in only after CheckOrderBy has accepted it.
            strSQLQuery = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID ORDER BY " & CheckOrderBy(strOrderBy)
            ' Create the command to retrieve the record
            Using sqlCmdSelect As New SqlCommand(strSQLQuery, scConnection)
                sqlCmdSelect.CommandTimeout = 15
                ' Set the command up to use the parameters passed to the method - this provides protection against SQL Injection attacks
                sqlCmdSelect.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                sqlCmdSelect.Parameters.AddWithValue("@ProductID", intProductID)
                Using sdaData As New SqlDataAdapter(sqlCmdSelect)
                    ' Create strongly typed DataSet
                    dsReturn = New clsRalbetoDsOrderTemplatesDetails
                    ' Retrieve record and fill DataSet, setting a specific table name
                    sdaData.Fill(dsReturn, "OrderTemplatesDetails")
                End Using   ' sdaData
            End Using   ' sqlCmdSelect
            ' Return DataSet
            Return dsReturn
        Catch threadEx As System.Threading.ThreadAbortException
            ' Abort exception raised by "Post Build Checks"...
            Throw
        Catch sqlEx As Exception
            ' Some other exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: Error retrieving data from table ""OrderTemplatesDetails"": " & sqlEx.Message, sqlEx)
        End Try
    End Function    ' GetDataSetSort

    ''' <summary>
    ''' SELECT Records From [OrderTemplatesDetails] in a strongly typed DataSet
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer) As clsRalbetoDsOrderTemplatesDetails
        ' Returns the same DataSet as GetDataSet with the same two filters. When nothing matches,
        ' the result is an empty table.
        Try
            ' Declare return value
            Dim dsReturn As clsRalbetoDsOrderTemplatesDetails
            ' Declare the SELECT statement to use to retrieve the records
            Dim strSQLQuery As String
            strSQLQuery = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            ' Create the command to retrieve the records
            Using sqlCmdSelect As New SqlCommand(strSQLQuery, scConnection)
                sqlCmdSelect.CommandTimeout = 15
                ' Set the command up to use the parameters passed to the method - this provides protection against SQL Injection attacks
                sqlCmdSelect.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                sqlCmdSelect.Parameters.AddWithValue("@ProductID", intProductID)
                Using sdaData As New SqlDataAdapter(sqlCmdSelect)
                    ' Create strongly typed DataSet (containing a strongly typed DataTable)
                    dsReturn = New clsRalbetoDsOrderTemplatesDetails
                    ' Retrieve records and fill DataSet
                    sdaData.Fill(dsReturn, "OrderTemplatesDetails")
                End Using   ' sdaData
            End Using   ' sqlCmdSelect
            ' Return DataSet
            Return dsReturn
        Catch threadEx As System.Threading.ThreadAbortException
            ' Abort exception raised by "Post Build Checks"...
            Throw
        Catch sqlEx As Exception
            ' Some other exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetRecord: Error retrieving data from table ""OrderTemplatesDetails"": " & sqlEx.Message, sqlEx)
        End Try
    End Function    ' GetRecord

    ''' <summary>
    ''' SELECT Records From [OrderTemplatesDetails] in a strongly typed DataSet
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplatesDetails
        ' Every parameter is an exact match here, strings included, unlike GetRecordLike.
        Try
            ' Declare return value
            Dim dsReturn As clsRalbetoDsOrderTemplatesDetails
            ' Declare the SELECT statement to use to retrieve the records
            Dim strSQLQuery As String
            strSQLQuery = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            ' Declare list for storing the filter to apply to the query
            Dim lstFilter As New List(Of String)
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The placeholder keeps the full parameter name, so it matches the parameter that
                ' AddRange attaches below.
                lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            ' If there are any filter conditions then concatenate them on to the SQL statement
            If lstFilter.Count > 0 Then
                strSQLQuery &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If
            ' Create the command to retrieve the records
            Using sqlCmdSelect As New SqlCommand(strSQLQuery, scConnection)
                sqlCmdSelect.CommandTimeout = 15
                ' Set the command up to use the parameters passed to the method - this provides protection against SQL Injection attacks
                sqlCmdSelect.Parameters.AddRange(aspParams)
                Using sdaData As New SqlDataAdapter(sqlCmdSelect)
                    ' Create strongly typed DataSet (containing a strongly typed DataTable)
                    dsReturn = New clsRalbetoDsOrderTemplatesDetails
                    ' Retrieve records and fill DataSet
                    sdaData.Fill(dsReturn, "OrderTemplatesDetails")
                End Using   ' sdaData
            End Using   ' sqlCmdSelect
            ' Return DataSet
            Return dsReturn
        Catch threadEx As System.Threading.ThreadAbortException
            ' Abort exception raised by "Post Build Checks"...
            Throw
        Catch sqlEx As Exception
            ' Some other exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetRecord: Error retrieving data from table ""OrderTemplatesDetails"": " & sqlEx.Message, sqlEx)
        End Try
    End Function    ' GetRecord

    ''' <summary>
    ''' SELECT Records From [OrderTemplatesDetails] in a strongly typed DataSet
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrderTemplatesDetails
        ' Strings become LIKE patterns and other values stay exact matches. No sort is applied.
        Try
            ' Declare return value
            Dim dsReturn As clsRalbetoDsOrderTemplatesDetails
            ' Declare the SELECT statement to use to retrieve the records
            Dim strSQLQuery As String
            strSQLQuery = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            ' Declare list for storing the filter to apply to the query
            Dim lstFilter As New List(Of String)
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' If there are any filter conditions then concatenate them on to the SQL statement
            If lstFilter.Count > 0 Then
                strSQLQuery &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If
            ' Create the command to retrieve the records
            Using sqlCmdSelect As New SqlCommand(strSQLQuery, scConnection)
                sqlCmdSelect.CommandTimeout = 15
                ' Set the command up to use the parameters passed to the method - this provides protection against SQL Injection attacks
                sqlCmdSelect.Parameters.AddRange(aspParams)
                Using sdaData As New SqlDataAdapter(sqlCmdSelect)
                    ' Create strongly typed DataSet (containing a strongly typed DataTable)
                    dsReturn = New clsRalbetoDsOrderTemplatesDetails
                    ' Retrieve records and fill DataSet
                    sdaData.Fill(dsReturn, "OrderTemplatesDetails")
                End Using   ' sdaData
            End Using   ' sqlCmdSelect
            ' Return DataSet
            Return dsReturn
        Catch threadEx As System.Threading.ThreadAbortException
            ' Abort exception raised by "Post Build Checks"...
            Throw
        Catch sqlEx As Exception
            ' Some other exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetRecord: Error retrieving data from table ""OrderTemplatesDetails"": " & sqlEx.Message, sqlEx)
        End Try
    End Function    ' GetRecordLike

    ''' <summary>
    ''' SELECT Records From [OrderTemplatesDetails] as a strongly typed DataRow
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDrOrderTemplatesDetails
        ' Stays Nothing when the query returns no rows, so callers must check for Nothing before
        ' using the result.
        Dim drReturn As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDrOrderTemplatesDetails = Nothing
        Try
            ' Declare the SELECT statement to use to retrieve the records
            Dim strSQLQuery As String
            ' There is no filter, so the whole table is read even though only one row is kept.
            strSQLQuery = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            ' Create the command to retrieve the records
            Using sqlCmdSelect As New SqlCommand(strSQLQuery, scConnection, stTransaction)
                ' stTransaction must be the transaction open on scConnection, or Nothing when none
                ' is pending. SqlClient refuses a command that leaves out a pending transaction on
                ' its connection.
                sqlCmdSelect.CommandTimeout = 15
                ' Create an SQL Adapter to retrieve the record
                Using sdaData As New SqlDataAdapter(sqlCmdSelect)
                    ' Create strongly typed DataTable
                    Using dtData As New clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails
                        ' Retrieve record and fill DataTable
                        sdaData.Fill(dtData)
                        ' Create strongly typed DataRow
                        If dtData.Rows.Count > 0 Then
                            ' Only the first row is kept. With no ORDER BY, which row comes first
                            ' is not defined when several rows are returned.
                            drReturn = CType(dtData.Rows(0), clsRalbetoDbOrderTemplatesDetails.clsRalbetoDrOrderTemplatesDetails)
                        End If
                    End Using   ' dtData
                End Using   ' sdaData
            End Using   ' sqlCmdSelect
        Catch threadEx As System.Threading.ThreadAbortException
            ' Abort exception raised by "Post Build Checks"...
            Throw
        Catch sqlEx As Exception
            ' Some other exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataRow: Error retrieving data from table ""OrderTemplatesDetails"": " & sqlEx.Message, sqlEx)
        End Try
        ' Return strongly typed DataRow
        Return drReturn
    End Function    ' GetDataRow

    ''' <summary>
    ''' SELECT Records From [OrderTemplatesDetails] as a strongly typed DataRow
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDrOrderTemplatesDetails
        ' Stays Nothing when no row meets the filters.
        Dim drReturn As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDrOrderTemplatesDetails = Nothing
        Try
            ' Declare the SELECT statement to use to retrieve the records
            Dim strSQLQuery As String
            strSQLQuery = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            ' Declare list for storing the filter to apply to the query
            Dim lstFilter As New List(Of String)
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Exact match for every value, strings included; GetDataRowLike is the pattern
                ' version.
                lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            ' If there are any filter conditions then concatenate them on to the SQL statement
            If lstFilter.Count > 0 Then
                strSQLQuery &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If
            ' Create the command to retrieve the records
            Using sqlCmdSelect As New SqlCommand(strSQLQuery, scConnection, stTransaction)
                sqlCmdSelect.CommandTimeout = 15
                ' Set the command up to use the parameters passed to the method - this provides protection against SQL Injection attacks
                sqlCmdSelect.Parameters.AddRange(aspParams)
                ' Create an SQL Adapter to retrieve the record
                Using sdaData As New SqlDataAdapter(sqlCmdSelect)
                    ' Create strongly typed DataTable
                    Using dtData As New clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails
                        ' Retrieve record and fill DataTable
                        sdaData.Fill(dtData)
                        ' Create strongly typed DataRow
                        If dtData.Rows.Count > 0 Then
                            ' When the filters match several rows, only the first is returned, and
                            ' their order is not defined because no ORDER BY is used.
                            drReturn = CType(dtData.Rows(0), clsRalbetoDbOrderTemplatesDetails.clsRalbetoDrOrderTemplatesDetails)
                        End If
                    End Using   ' dtData
                End Using   ' sdaData
            End Using   ' sqlCmdSelect
        Catch threadEx As System.Threading.ThreadAbortException
            ' Abort exception raised by "Post Build Checks"...
            Throw
        Catch sqlEx As Exception
            ' Some other exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataRow: Error retrieving data from table ""OrderTemplatesDetails"": " & sqlEx.Message, sqlEx)
        End Try
        ' Return strongly typed DataRow
        Return drReturn
    End Function    ' GetDataRow

    ''' <summary>
    ''' SELECT Records From [OrderTemplatesDetails] as a strongly typed DataRow
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDrOrderTemplatesDetails
        ' Stays Nothing when no row meets the filters.
        Dim drReturn As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDrOrderTemplatesDetails = Nothing
        Try
            ' Declare the SELECT statement to use to retrieve the records
            Dim strSQLQuery As String
            strSQLQuery = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            ' Declare list for storing the filter to apply to the query
            Dim lstFilter As New List(Of String)
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values are matched with LIKE, so a pattern such as "%abc%" can match many
                ' rows, of which only the first is kept below.
                If TypeOf (spParam.Value) Is String Then
                    lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' If there are any filter conditions then concatenate them on to the SQL statement
            If lstFilter.Count > 0 Then
                strSQLQuery &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If
            ' Create the command to retrieve the records
            Using sqlCmdSelect As New SqlCommand(strSQLQuery, scConnection, stTransaction)
                sqlCmdSelect.CommandTimeout = 15
                ' Set the command up to use the parameters passed to the method - this provides protection against SQL Injection attacks
                sqlCmdSelect.Parameters.AddRange(aspParams)
                ' Create an SQL Adapter to retrieve the record
                Using sdaData As New SqlDataAdapter(sqlCmdSelect)
                    ' Create strongly typed DataTable
                    Using dtData As New clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails
                        ' Retrieve record and fill DataTable
                        sdaData.Fill(dtData)
                        ' Create strongly typed DataRow
                        If dtData.Rows.Count > 0 Then
                            drReturn = CType(dtData.Rows(0), clsRalbetoDbOrderTemplatesDetails.clsRalbetoDrOrderTemplatesDetails)
                        End If
                    End Using   ' dtData
                End Using   ' sdaData
            End Using   ' sqlCmdSelect
        Catch threadEx As System.Threading.ThreadAbortException
            ' Abort exception raised by "Post Build Checks"...
            Throw
        Catch sqlEx As Exception
            ' Some other exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataRow: Error retrieving data from table ""OrderTemplatesDetails"": " & sqlEx.Message, sqlEx)
        End Try
        ' Return strongly typed DataRow
        Return drReturn
    End Function    ' GetDataRowLike

    ''' <summary>
    ''' SELECT Records From [OrderTemplatesDetails] as a strongly typed DataRow
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer) As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDrOrderTemplatesDetails
        ' Stays Nothing when no row has this OrderTemplateID and ProductID pair.
        Dim drReturn As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDrOrderTemplatesDetails = Nothing
        Try
            ' Declare the SELECT statement to use to retrieve the record
            Dim strSQLQuery As String
            ' Both columns must match. The command runs inside stTransaction, so it sees that
            ' transaction's own uncommitted changes.
            strSQLQuery = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"
            ' Create the command to retrieve the record
            Using sqlCmdSelect As New SqlCommand(strSQLQuery, scConnection, stTransaction)
                sqlCmdSelect.CommandTimeout = 15
                ' Set the command up to use the parameters passed to the method - this provides protection against SQL Injection attacks
                sqlCmdSelect.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                sqlCmdSelect.Parameters.AddWithValue("@ProductID", intProductID)
                ' Create an SQL Adapter to retrieve the record
                Using sdaData As New SqlDataAdapter(sqlCmdSelect)
                    ' Create strongly typed DataTable
                    Using dtData As New clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails
                        ' Retrieve record and fill DataTable
                        sdaData.Fill(dtData)
                        ' Create strongly typed DataRow
                        If dtData.Rows.Count > 0 Then
                            ' If several rows share the pair, only the first is returned.
                            drReturn = CType(dtData.Rows(0), clsRalbetoDbOrderTemplatesDetails.clsRalbetoDrOrderTemplatesDetails)
                        End If
                    End Using   ' dtData
                End Using   ' sdaData
            End Using   ' sqlCmdSelect
        Catch threadEx As System.Threading.ThreadAbortException
            ' Abort exception raised by "Post Build Checks"...
            Throw
        Catch sqlEx As Exception
            ' Some other exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataRow: Error retrieving data from table ""OrderTemplatesDetails"": " & sqlEx.Message, sqlEx)
        End Try
        ' Return strongly typed DataRow
        Return drReturn
    End Function    ' GetDataRow

    ''' <summary>
    ''' SELECT Records From [OrderTemplatesDetails] as a strongly typed DataTable
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails
        ' Assigned only inside the Try. Every failure path throws, so the Return below never
        ' reaches it unassigned.
        Dim dtReturn As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails
        Try
            ' Declare the SELECT statement to use to retrieve the records
            Dim strSQLQuery As String
            ' Reads the whole table with no filter. An empty table comes back as an empty
            ' DataTable, not Nothing.
            strSQLQuery = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"
            ' Create the command to retrieve the records
            Using sqlCmdSelect As New SqlCommand(strSQLQuery, scConnection, stTransaction)
                sqlCmdSelect.CommandTimeout = 15
                ' Create an SQL Adapter to retrieve the record
                Using sdaData As New SqlDataAdapter(sqlCmdSelect)
                    ' Create strongly typed DataTable
                    dtReturn = New clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails
                    ' Retrieve record and fill DataTable
                    sdaData.Fill(dtReturn)
                End Using   ' sdaData
            End Using   ' sqlCmdSelect
        Catch threadEx As System.Threading.ThreadAbortException
            ' Abort exception raised by "Post Build Checks"...
            Throw
        Catch sqlEx As Exception
            ' Some other exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table ""OrderTemplatesDetails"": " & sqlEx.Message, sqlEx)
        End Try
        ' Return strongly typed DataTable
        Return dtReturn
    End Function    ' GetDataTable

    ''' <summary>
    ''' Wrapper for GetDataTable() with an extra string parameter to specify a sort order
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails
        ' Assigned only inside the Try. Every failure path throws before the Return.
        Dim dtReturn As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails
        Try
            ' Declare the SELECT statement to use to retrieve the records
            Dim strSQLQuery As String
            ' Without a WHERE clause, ORDER BY follows the table name directly. The sort text is
            ' checked before it is joined in.
            strSQLQuery = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] ORDER BY " & CheckOrderBy(strOrderBy)
            ' Create the command to retrieve the records
            Using sqlCmdSelect As New SqlCommand(strSQLQuery, scConnection, stTransaction)
                sqlCmdSelect.CommandTimeout = 15
                ' Create an SQL Adapter to retrieve the record
                Using sdaData As New SqlDataAdapter(sqlCmdSelect)
                    ' Create strongly typed DataTable
                    dtReturn = New clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails
                    ' Retrieve record and fill DataTable
                    sdaData.Fill(dtReturn)
                End Using   ' sdaData
            End Using   ' sqlCmdSelect
        Catch threadEx As System.Threading.ThreadAbortException
            ' Abort exception raised by "Post Build Checks"...
            Throw
        Catch sqlEx As Exception
            ' Some other exception
            Throw New ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: Error retrieving data from table ""OrderTemplatesDetails"": " & sqlEx.Message, sqlEx)
        End Try
        ' Return strongly typed DataTable
        Return dtReturn
    End Function    ' GetDataTableSort

    ''' <summary>
    ''' Checks that a sort order only names columns of [OrderTemplatesDetails], each optionally followed by ASC or DESC
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' ORDER BY cannot take a SQL parameter, so the sort text is joined into the query as
        ' written and must first match this pattern. Each item is one of the six column names,
        ' with or without brackets, and may be followed by ASC or DESC. Items are separated by
        ' commas, and spaces around them are allowed. For example, "ProductID DESC,
        ' [OrderTemplateQty]" passes, while "ProductID; SELECT 1" and "OrderTemplateQty + 0" fail.
        Const strColumn As String = "\s*\[?(OrderTemplateID|ProductID|OrderTemplateQty|OrderTemplatePrice|OrderTemplateNote|OrderTemplateItemType)\]?(\s+(ASC|DESC))?\s*"
        ' Nothing is rejected before the regex runs, because Regex.IsMatch throws on a null input.
        ' An empty or blank string also fails, since at least one column name is required.
        ' Matching ignores case, so "productid asc" passes.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^" & strColumn & "(," & strColumn & ")*$", RegexOptions.IgnoreCase) Then
            ' Every caller runs this check inside its own Try, so the exception reaches their
            ' callers wrapped in the "Error retrieving data" ApplicationException, and no command
            ' has been created yet.
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
        ' The accepted text is returned exactly as given rather than rebuilt, so its casing and
        ' spacing reach the SQL unchanged.
        Return strOrderBy
    End Function    ' CheckOrderBy

#End Region

#End Region

End Class   ' clsRalbetoDbOrderTemplatesDetails
