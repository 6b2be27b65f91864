Option Strict On
Option Explicit On

Imports System.Data.Common
Imports System.Data.SqlClient

Imports System.Reflection
Imports System.Collections.Generic

Imports PlantControlSystemManager.clsRalbetoDbOrdersExtension

Partial Friend NotInheritable Class clsRalbetoDbOrdersExtension
#Region " Retrieving Data "

    ''' <summary>
    ''' Checks that a sort expression holds only column names, separators and sort keywords.
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' Nothing skips the check; Nothing, an empty or a whitespace-only string leaves the rows
        ' unsorted. Only a comma-separated list of column names, each optionally followed by ASC
        ' or DESC, is allowed. So "[OrderID] DESC, OrderSource ASC" passes, and any other word,
        ' quote, semicolon, dash or parenthesis throws. This string is pasted into the SQL text
        ' as is, and this check is the only test it gets before that.
        If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Callers call this inside their own Try, so this exception reaches their caller
            ' wrapped in a second ApplicationException that carries the retrieval message.
            Throw New ApplicationException("Invalid character in sort expression: " & strOrderBy)
        End If
        Return OrderByTerm(strOrderBy)
    End Function 'ValidateOrderBy

    ''' <summary>
    ''' This method uses the 'Like' property to retrieve a sorted DataTable of 'OrdersExtension' records using a dynamic number
    '''  of parameters. The values of String-type parameters are placed within a "LIKE" expression, so they may contain
    '''  wildcard characters. Non-string parameters are matched without using "LIKE". All records are returned if no
    '''  parameters are passed. If multiple parameters are used, records are returned if they meet ALL of the specified
    '''  criteria (parameters separated by "AND" SQL keyword).
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtOrdersExtension
        Try
            Dim dt As clsRalbetoDtOrdersExtension

            Dim strSelectStatement As String
            Dim lstWhereClauses As New List(Of String)

            ' Loop over parameters and create a where clause for each.
            ' Add all where clauses to the select statement.
            strSelectStatement = "" & _
                "SELECT [OrderExtensionID], [OrderID], [OrderSource] " & _
                "FROM [OrdersExtension]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name is used both as the column name and as the placeholder in the SQL text.
                ' It must start with '@', and once the '@' is trimmed it must equal a column of
                ' OrdersExtension.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'Check if parameter is of type string:
                If TypeOf (spParam.Value) Is String Then
                    ' The column name is the parameter name with '@' trimmed, so "@OrderSource"
                    ' becomes "[OrderSource] LIKE @OrderSource". Only a String value takes this
                    ' branch, so %, _ and [ ] in the value act as wildcards. DBNull and numeric
                    ' values fall to the "=" branch.
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A DBNull value here yields "= @Name", which matches no row under SQL
                    ' Server's default ANSI_NULLS setting.
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If lstWhereClauses.Count > 0 Then
                ' With @OrderID = 5 and @OrderSource = "W%" this yields " WHERE [OrderID] =
                ' @OrderID AND [OrderSource] LIKE @OrderSource". With no parameters no WHERE is
                ' added and every row is returned.
                strSelectStatement &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If
            ' ORDER BY has to come after the WHERE clause, so this append must stay after the
            ' filter is built.
            strSelectStatement &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Execute selection.
            Using cmdSelect As New SqlClient.SqlCommand(strSelectStatement, scConnection)
                ' The limit is fifteen seconds, half the SqlCommand default of 30. A slower query
                ' fails with a timeout error, which the catch below wraps.
                cmdSelect.CommandTimeout = 15
                ' A SqlParameter can belong to only one parameter collection at a time, so
                ' parameters still attached to another command make this call throw. Two
                ' parameters with the same name produce a repeated clause and a duplicate variable
                ' declaration, which the server rejects.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dt = New clsRalbetoDtOrdersExtension()
                    ' Fill opens a closed connection and closes it again afterwards, and leaves an
                    ' open connection open. This command has no transaction set, so calling it
                    ' while the connection has a pending local transaction throws.
                    daSelect.Fill(dt)
                End Using
            End Using
            ' The caller owns the returned table; only the command and the adapter are disposed
            ' here.
            Return dt

        Catch ex As Threading.ThreadAbortException
            ' The abort is rethrown unchanged so that it is not disguised as a data error by the
            ' wrapper below.
            Throw

        Catch ex As Exception
            ' Every other failure, including a rejected sort expression or parameter name, is
            ' wrapped with the method and table name. The original exception stays in
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTableLikeSort

    ''' <summary>
    ''' This method uses the primary keys to retrieve one record from the table
    '''  in a strongly-typed DataTable.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                                  ByVal intOrderExtensionID As Int32) As clsRalbetoDtOrdersExtension
        Try
            Dim dt As clsRalbetoDtOrdersExtension

            Dim strSelectStatement As String
            strSelectStatement = "" & _
                "SELECT [OrderExtensionID], [OrderID], [OrderSource] " & _
                "FROM [OrdersExtension] " & _
                "WHERE [OrderExtensionID] = @OrderExtensionID"

            ' Execute selection.
            Using cmdSelect As New SqlClient.SqlCommand(strSelectStatement, scConnection)
                cmdSelect.CommandTimeout = 15
                ' AddWithValue with an Int32 sends the value as SQL int. An ID with no matching
                ' row gives an empty table, not an exception.
                cmdSelect.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dt = New clsRalbetoDtOrdersExtension()
                    daSelect.Fill(dt)
                End Using
            End Using
            Return dt

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTable

    ''' <summary>
    ''' This method uses the primary keys to retrieve one record from the table
    '''  in a strongly-typed DataTable, sorted according to specifications.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                      ByVal scConnection As SqlClient.SqlConnection, _
                                                      ByVal intOrderExtensionID As Int32) As clsRalbetoDtOrdersExtension
        Try
            Dim dt As clsRalbetoDtOrdersExtension

            Dim strSelectStatement As String
            ' ValidateOrderBy runs while this string is built, which is inside the Try, so a bad
            ' sort expression surfaces as the wrapped ApplicationException below.
            strSelectStatement = "" & _
                "SELECT [OrderExtensionID], [OrderID], [OrderSource] " & _
                "FROM [OrdersExtension] " & _
                "WHERE [OrderExtensionID] = @OrderExtensionID" & _
                " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Execute selection.
            Using cmdSelect As New SqlClient.SqlCommand(strSelectStatement, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dt = New clsRalbetoDtOrdersExtension()
                    daSelect.Fill(dt)
                End Using
            End Using
            Return dt

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function 'GetDataTableSort

    ''' <summary>
    ''' This selection method retrieves a strongly-typed DataSet of all records in the table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsOrdersExtension
        Try
            Dim dsData As clsRalbetoDsOrdersExtension

            Dim strSelectStatement As String
            ' There is no WHERE clause, so every row of the table is loaded into memory.
            strSelectStatement = "" & _
                "SELECT [OrderExtensionID], [OrderID], [OrderSource] " & _
                "FROM [OrdersExtension]"

            ' Execute selection.
            Using cmdSelect As New SqlClient.SqlCommand(strSelectStatement, scConnection)
                cmdSelect.CommandTimeout = 15
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsData = New clsRalbetoDsOrdersExtension()
                    ' Fill maps the result to the DataSet table named "OrdersExtension". Without a
                    ' name it would use the default table name "Table".
                    daSelect.Fill(dsData, "OrdersExtension")
                End Using
            End Using
            Return dsData

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSet

    ''' <summary>
    ''' This selection method retrieves a strongly-typed DataSet of all records in the table,
    '''  sorted according to specifications.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsOrdersExtension
        Try
            Dim dsData As clsRalbetoDsOrdersExtension

            Dim strSelectStatement As String
            strSelectStatement = "" & _
                "SELECT [OrderExtensionID], [OrderID], [OrderSource] " & _
                "FROM [OrdersExtension]" & _
                " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Execute selection.
            Using cmdSelect As New SqlClient.SqlCommand(strSelectStatement, scConnection)
                cmdSelect.CommandTimeout = 15
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsData = New clsRalbetoDsOrdersExtension()
                    daSelect.Fill(dsData, "OrdersExtension")
                End Using
            End Using
            Return dsData

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetSort

    ''' <summary>
    ''' This method uses the passed parameters to retrieve a DataSet of records from the 'OrdersExtension' table
    '''  in a strongly-typed DataTable. Each parameter is matched against the column of the same name.
    '''  All records are returned if no parameters are passed. If multiple parameters are used, records are
    '''  returned if they meet ALL of the specified criteria (parameters separated by "AND" SQL keyword).
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrdersExtension
        Try
            Dim dsData As clsRalbetoDsOrdersExtension

            Dim strSelectStatement As String
            Dim lstWhereClauses As New List(Of String)

            ' Loop over parameters and create a where clause for each.
            ' Add all where clauses to the select statement.
            strSelectStatement = "" & _
                "SELECT [OrderExtensionID], [OrderID], [OrderSource] " & _
                "FROM [OrdersExtension]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Unlike the Like variants, every parameter here, strings included, is compared
                ' with "=". So % and _ in a value match only themselves.
                lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            If lstWhereClauses.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            ' Execute selection.
            Using cmdSelect As New SqlClient.SqlCommand(strSelectStatement, scConnection)
                cmdSelect.CommandTimeout = 15
                ' Each parameter must not already belong to another command's parameter
                ' collection.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsData = New clsRalbetoDsOrdersExtension()
                    daSelect.Fill(dsData, "OrdersExtension")
                End Using
            End Using
            Return dsData

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSet

    ''' <summary>
    ''' This method uses the passed parameters to retrieve a DataSet of records from the 'OrdersExtension' table
    '''  in a strongly-typed DataTable, sorted according to specifications.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrdersExtension
        Try
            Dim dsData As clsRalbetoDsOrdersExtension

            Dim strSelectStatement As String
            Dim lstWhereClauses As New List(Of String)

            ' Loop over parameters and create a where clause for each.
            ' Add all where clauses to the select statement.
            strSelectStatement = "" & _
                "SELECT [OrderExtensionID], [OrderID], [OrderSource] " & _
                "FROM [OrdersExtension]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' These are exact-match clauses, as in GetDataSet. The sort is appended only after
                ' the WHERE clause is complete.
                lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            If lstWhereClauses.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If
            strSelectStatement &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Execute selection.
            Using cmdSelect As New SqlClient.SqlCommand(strSelectStatement, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsData = New clsRalbetoDsOrdersExtension()
                    daSelect.Fill(dsData, "OrdersExtension")
                End Using
            End Using
            Return dsData

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetSort

    ''' <summary>
    ''' This method uses the 'Like' property to retrieve a DataSet of records from the 'OrdersExtension' table
    '''  in a strongly-typed DataTable using a dynamic number of parameters. The values of String-type parameters
    '''  are placed within a "LIKE" expression, so they may contain wildcard characters. Non-string parameters
    '''  are matched without using "LIKE". All records are returned if no parameters are passed.
    '''  If multiple parameters are used, records are returned if they meet ALL of the specified criteria
    '''  (parameters separated by "AND" SQL keyword).
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrdersExtension
        Try
            Dim dsData As clsRalbetoDsOrdersExtension

            Dim strSelectStatement As String
            Dim lstWhereClauses As New List(Of String)

            ' Loop over parameters and create a where clause for each.
            ' Add all where clauses to the select statement.
            strSelectStatement = "" & _
                "SELECT [OrderExtensionID], [OrderID], [OrderSource] " & _
                "FROM [OrdersExtension]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'Check if parameter is of type string:
                If TypeOf (spParam.Value) Is String Then
                    ' This uses the same LIKE / "=" split as GetDataTableLikeSort; only the result
                    ' type differs.
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If lstWhereClauses.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            ' Execute selection.
            Using cmdSelect As New SqlClient.SqlCommand(strSelectStatement, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsData = New clsRalbetoDsOrdersExtension()
                    daSelect.Fill(dsData, "OrdersExtension")
                End Using
            End Using
            Return dsData

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetLike

    ''' <summary>
    ''' This method uses the 'Like' property to retrieve a DataSet of records from the 'OrdersExtension' table
    '''  in a strongly-typed DataTable, sorted according to specifications.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                                        ByVal scConnection As SqlClient.SqlConnection, _
                                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrdersExtension
        Try
            Dim dsData As clsRalbetoDsOrdersExtension

            Dim strSelectStatement As String
            Dim lstWhereClauses As New List(Of String)

            ' Loop over parameters and create a where clause for each.
            ' Add all where clauses to the select statement.
            strSelectStatement = "" & _
                "SELECT [OrderExtensionID], [OrderID], [OrderSource] " & _
                "FROM [OrdersExtension]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'Check if parameter is of type string:
                If TypeOf (spParam.Value) Is String Then
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, DBNull included, are compared with "=".
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If lstWhereClauses.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If
            strSelectStatement &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Execute selection.
            Using cmdSelect As New SqlClient.SqlCommand(strSelectStatement, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsData = New clsRalbetoDsOrdersExtension()
                    daSelect.Fill(dsData, "OrdersExtension")
                End Using
            End Using
            Return dsData

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetLikeSort

    ''' <summary>
    ''' This method uses the primary keys to retrieve one record from the table in a strongly-typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal intOrderExtensionID As Int32) As clsRalbetoDsOrdersExtension
        Try
            Dim dsData As clsRalbetoDsOrdersExtension

            Dim strSelectStatement As String
            strSelectStatement = "" & _
                "SELECT [OrderExtensionID], [OrderID], [OrderSource] " & _
                "FROM [OrdersExtension] " & _
                "WHERE [OrderExtensionID] = @OrderExtensionID"

            ' Execute selection.
            Using cmdSelect As New SqlClient.SqlCommand(strSelectStatement, scConnection)
                cmdSelect.CommandTimeout = 15
                ' An ID with no matching row leaves the "OrdersExtension" table of the DataSet
                ' empty, not an exception.
                cmdSelect.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsData = New clsRalbetoDsOrdersExtension()
                    daSelect.Fill(dsData, "OrdersExtension")
                End Using
            End Using
            Return dsData

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSet

    ''' <summary>
    ''' This method uses the primary keys to retrieve one record from the table in a strongly-typed DataSet,
    '''  sorted according to specifications.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal intOrderExtensionID As Int32) As clsRalbetoDsOrdersExtension
        Try
            Dim dsData As clsRalbetoDsOrdersExtension

            Dim strSelectStatement As String
            strSelectStatement = "" & _
                "SELECT [OrderExtensionID], [OrderID], [OrderSource] " & _
                "FROM [OrdersExtension] " & _
                "WHERE [OrderExtensionID] = @OrderExtensionID" & _
                " ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Execute selection.
            Using cmdSelect As New SqlClient.SqlCommand(strSelectStatement, scConnection)
                cmdSelect.CommandTimeout = 15
                ' The ID filter is applied before the sort, so the ORDER BY works on at most the
                ' rows with this ID.
                cmdSelect.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsData = New clsRalbetoDsOrdersExtension()
                    daSelect.Fill(dsData, "OrdersExtension")
                End Using
            End Using
            Return dsData

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function 'GetDataSetSort

    ''' <summary>
    ''' This method uses the primary keys to retrieve one record from the table in a strongly-typed DataSet.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal intOrderExtensionID As Int32) As clsRalbetoDsOrdersExtension
        Try
            Dim dsData As clsRalbetoDsOrdersExtension

            Dim strSelectStatement As String
            strSelectStatement = "" & _
                "SELECT [OrderExtensionID], [OrderID], [OrderSource] " & _
                "FROM [OrdersExtension] " & _
                "WHERE [OrderExtensionID] = @OrderExtensionID"

            ' Execute selection.
            Using cmdSelect As New SqlClient.SqlCommand(strSelectStatement, scConnection)
                cmdSelect.CommandTimeout = 15
                ' This is the same query as GetDataSet by ID; an unknown ID returns a DataSet with
                ' no rows.
                cmdSelect.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsData = New clsRalbetoDsOrdersExtension()
                    daSelect.Fill(dsData, "OrdersExtension")
                End Using
            End Using
            Return dsData

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetRecord: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function 'GetRecord

    ''' <summary>
    ''' This method uses the passed parameters to retrieve a DataSet of records from the 'OrdersExtension' table
    '''  in a strongly-typed DataTable. Each parameter is matched against the column of the same name.
    '''  All records are returned if no parameters are passed. If multiple parameters are used, records are
    '''  returned if they meet ALL of the specified criteria (parameters separated by "AND" SQL keyword).
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrdersExtension
        Try
            Dim dsData As clsRalbetoDsOrdersExtension

            Dim strSelectStatement As String
            Dim lstWhereClauses As New List(Of String)

            ' Loop over parameters and create a where clause for each.
            ' Add all where clauses to the select statement.
            strSelectStatement = "" & _
                "SELECT [OrderExtensionID], [OrderID], [OrderSource] " & _
                "FROM [OrdersExtension]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' These are exact-match criteria. Every matching row is returned, not only the
                ' first.
                lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            If lstWhereClauses.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            ' Execute selection.
            Using cmdSelect As New SqlClient.SqlCommand(strSelectStatement, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsData = New clsRalbetoDsOrdersExtension()
                    daSelect.Fill(dsData, "OrdersExtension")
                End Using
            End Using
            Return dsData

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetRecord: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function 'GetRecord

    ''' <summary>
    ''' This method uses the 'Like' property to retrieve a DataSet of records from the 'OrdersExtension' table
    '''  in a strongly-typed DataTable using a dynamic number of parameters. The values of String-type parameters
    '''  are placed within a "LIKE" expression, so they may contain wildcard characters. Non-string parameters
    '''  are matched without using "LIKE". All records are returned if no parameters are passed.
    '''  If multiple parameters are used, records are returned if they meet ALL of the specified criteria
    '''  (parameters separated by "AND" SQL keyword).
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                                                   ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrdersExtension
        Try
            Dim dsData As clsRalbetoDsOrdersExtension

            Dim strSelectStatement As String
            Dim lstWhereClauses As New List(Of String)

            ' Loop over parameters and create a where clause for each.
            ' Add all where clauses to the select statement.
            strSelectStatement = "" & _
                "SELECT [OrderExtensionID], [OrderID], [OrderSource] " & _
                "FROM [OrdersExtension]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'Check if parameter is of type string:
                If TypeOf (spParam.Value) Is String Then
                    ' String values become LIKE patterns, and every matching row is returned.
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If lstWhereClauses.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            ' Execute selection.
            Using cmdSelect As New SqlClient.SqlCommand(strSelectStatement, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsData = New clsRalbetoDsOrdersExtension()
                    daSelect.Fill(dsData, "OrdersExtension")
                End Using
            End Using
            Return dsData

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetRecord: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function 'GetRecordLike

    ''' <summary>
    ''' This method retrieves the first record of the table in a strongly-typed DataRow.
    ''' This call is made within a transaction using the passed in SqlTransaction parameter.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDrOrdersExtension
        ' drData is declared outside the Try so that the Return after End Try can hand back
        ' Nothing when no row was found.
        Dim drData As clsRalbetoDrOrdersExtension = Nothing
        Try
            Dim strSelectStatement As String
            ' There is no ORDER BY, so which row counts as "first" is up to the server. The whole
            ' table is still fetched before row 0 is taken.
            strSelectStatement = "" & _
                "SELECT [OrderExtensionID], [OrderID], [OrderSource] " & _
                "FROM [OrdersExtension]"

            ' Execute selection.
            Using cmdSelect As New SqlClient.SqlCommand(strSelectStatement, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtData As New clsRalbetoDtOrdersExtension()
                        daSelect.Fill(dtData)

                        ' An empty result leaves drData as Nothing, so callers must check for
                        ' Nothing rather than expect an exception.
                        If dtData.Rows.Count > 0 Then
                            drData = DirectCast(dtData.Rows(0), clsRalbetoDrOrdersExtension)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataRow: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
        Return drData
    End Function 'GetDataRow

    ''' <summary>
    ''' This method uses the passed parameters to retrieve the first matching record of the table
    '''  in a strongly-typed DataRow. This call is made within a transaction using the passed in
    '''  SqlTransaction parameter. Each parameter is matched against the column of the same name.
    '''  If multiple parameters are used, records are returned if they meet ALL of the specified
    '''  criteria (parameters separated by "AND" SQL keyword).
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrOrdersExtension
        Dim drData As clsRalbetoDrOrdersExtension = Nothing
        Try
            Dim strSelectStatement As String
            Dim lstWhereClauses As New List(Of String)

            ' Loop over parameters and create a where clause for each.
            ' Add all where clauses to the select statement.
            strSelectStatement = "" & _
                "SELECT [OrderExtensionID], [OrderID], [OrderSource] " & _
                "FROM [OrdersExtension]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' This is the same exact-match clause as GetDataSet. When several rows match, only
                ' the first one returned by the server is kept.
                lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' With no parameters this behaves like the overload above and takes the first row of
            ' the whole table.
            If lstWhereClauses.Count > 0 Then
                strSelectStatement &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            ' Execute selection.
            Using cmdSelect As New SqlClient.SqlCommand(strSelectStatement, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' These parameters are bound to a command enlisted in stTransaction, so they must
                ' not belong to another command's collection.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtData As New clsRalbetoDtOrdersExtension()
                        daSelect.Fill(dtData)

                        If dtData.Rows.Count > 0 Then
                            ' Rows beyond the first are read into dtData but never returned.
                            drData = DirectCast(dtData.Rows(0), clsRalbetoDrOrdersExtension)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataRow: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
        Return drData
    End Function 'GetDataRow

#End Region ' Retrieving Data

End Class 'clsRalbetoDbOrdersExtension
