Imports Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Threading
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

#Region "Group Class"

Partial Friend NotInheritable Class clsRalbetoDbGroup


#Region "Methods"

    ''' <summary>
    ''' Fill a DataSet with records from the "Group" table, filtering using LIKE syntax.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill (will add a table named "Group")</param>
    ''' <param name="scConnection">SQL connection to use (does not open or close the connection)</param>
    ''' <param name="aspParams">Array of parameters of form @param=value to filter by, with the field name as the parameter name. If the parameter value type is String a LIKE statement will be generated</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lsParams As New List(Of String)
            strSelect = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            For Each spParam In aspParams
                ' The parameter name without its @ is used as the column name, so each parameter
                ' must be named after a column. For example, "@GroupActive" filters [GroupActive].
                ' Trim also removes any trailing @ characters.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' String values compare with LIKE, so the caller supplies any wildcards.
                    ' "Ops%" matches names that start with Ops, and a value without % or _ matches
                    ' only that text. Values of any other type compare with =.
                    lsParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lsParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so a row must match all of them. With no parameters
            ' every row is read.
            If lsParams.Count > 0 Then strSelect &= " WHERE " & Join(lsParams.ToArray(), " AND ")
            Using scCommand As New SqlCommand(strSelect, scConnection)
                ' The timeout is in seconds. A slower query fails and is reported through the
                ' catch below.
                scCommand.CommandTimeout = 15
                ' AddRange attaches the caller's own SqlParameter objects to this command. A
                ' parameter that another command's collection already holds makes AddRange throw,
                ' so callers should build new parameters for each call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' If the set already holds a "Group" table, the rows are added to it and do
                    ' not replace it. If the connection is closed, Fill opens it for this call and
                    ' closes it again afterwards.
                    sdaAdapter.Fill(dsDataSet, "Group")
                End Using
            End Using
        Catch exp As ThreadAbortException
            ' ThreadAbortException is rethrown unchanged, so an abort reaches the caller as itself
            ' and is not wrapped in the ApplicationException below.
            Throw
        Catch exp As Exception
            ' Any other failure, such as a timeout or an unknown column, is wrapped here. The
            ' original exception is kept as the inner exception.
            Throw New ApplicationException("clsRalbetoDbGroup.Fill: Error retrieving data from table ""Group"": " & exp.Message, exp)
        End Try
    End Sub
    ''' <summary>
    ''' Fill a DataSet with records from the "Group" table, filtering using LIKE syntax.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill (will add a table named "Group")</param>
    ''' <param name="strOrderBy">Field names to sort by, use a comma separated list of field names to specify multiple fields.</param>
    ''' <param name="scConnection">SQL connection to use (does not open or close the connection)</param>
    ''' <param name="aspParams">Array of parameters of form @param=value to filter by, with the field name as the parameter name. If the parameter value type is String a LIKE statement will be generated</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                           ByVal scConnection As SqlConnection, _
                           ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lsParams As New List(Of String)
            strSelect = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lsParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lsParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lsParams.Count > 0 Then strSelect &= " WHERE " & Join(lsParams.ToArray(), " AND ")
            ' A column name cannot be sent as a SqlParameter, so the sort text is built into the
            ' statement. It goes through ValidateGroupOrderBy first.
            strSelect &= " ORDER BY " & ValidateGroupOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Group")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.Fill: Error retrieving data from table ""Group"": " & exp.Message, exp)
        End Try
    End Sub


    ''' <summary>
    ''' Fill a DataSet with records from the "Group" table for a specified group, based on the current connection.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill (will add a table named "Group")</param>
    ''' <param name="scConnection">SQL connection to use (does not open or close the connection)</param>
    ''' <param name="intGroupID">Value to filter by</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal intGroupID As Integer)
        Try
            Dim strSelect As String
            strSelect = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID"
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@GroupID", intGroupID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Group")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.Fill: Error retrieving data from table ""Group"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with records from the "Group" table for a specified group, based on the current connection.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill (will add a table named "Group")</param>
    ''' <param name="strOrderBy">Field names to sort by, use a comma separated list of field names to specify multiple fields.</param>
    ''' <param name="scConnection">SQL connection to use (does not open or close the connection)</param>
    ''' <param name="intGroupID">Value to filter by</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                           ByVal scConnection As SqlConnection, _
                           ByVal intGroupID As Integer)
        Try
            Dim strSelect As String
            ' The sort text is checked by ValidateGroupOrderBy before it becomes part of the
            ' statement.
            strSelect = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID ORDER BY " & ValidateGroupOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@GroupID", intGroupID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Group")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.Fill: Error retrieving data from table ""Group"": " & exp.Message, exp)
        End Try
    End Sub


    ''' <summary>
    ''' Fill a DataSet with records from the "Group" table, based on the current connection and transaction.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill (will add a table named "Group")</param>
    ''' <param name="scConnection">SQL connection to use (does not open or close the connection)</param>
    ''' <param name="stTransaction">SQL transaction to use (does not commit or rollback the transaction)</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction)
        Try
            Dim strSelect As String
            strSelect = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            ' A command on a connection that has an open local transaction must carry that
            ' transaction, or SqlClient refuses to run it. This is why these overloads pass the
            ' transaction on.
            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Group")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.Fill: Error retrieving data from table ""Group"": " & exp.Message, exp)
        End Try
    End Sub
    ''' <summary>
    ''' Fill a DataSet with records from the "Group" table, based on the current connection and transaction.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill (will add a table named "Group")</param>
    ''' <param name="strOrderBy">Field names to sort by, use a comma separated list of field names to specify multiple fields.</param>
    ''' <param name="scConnection">SQL connection to use (does not open or close the connection)</param>
    ''' <param name="stTransaction">SQL transaction to use (does not commit or rollback the transaction)</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction)
        Try
            Dim strSelect As String
            ' No filter is applied, so the whole table is read in the given order.
            strSelect = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] ORDER BY " & ValidateGroupOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Group")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.Fill: Error retrieving data from table ""Group"": " & exp.Message, exp)
        End Try
    End Sub


    ''' <summary>
    ''' Fill a DataSet with records from the "Group" table, filtering by specified parameters with = comparisons, based on the current connection and transaction.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill (will add a table named "Group")</param>
    ''' <param name="scConnection">SQL connection to use (does not open or close the connection)</param>
    ''' <param name="stTransaction">SQL transaction to use (does not commit or rollback the transaction)</param>
    ''' <param name="aspParams">Array of parameters of form @param=value to filter by, with the field name as the parameter name</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lsParams As New List(Of String)
            strSelect = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            ' Every parameter compares with =, even String values, so wildcards in the text are
            ' matched literally.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lsParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lsParams.Count > 0 Then strSelect &= " WHERE " & Join(lsParams.ToArray(), " AND ")
            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Group")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.Fill: Error retrieving data from table ""Group"": " & exp.Message, exp)
        End Try
    End Sub
    ''' <summary>
    ''' Fill a DataSet with records from the "Group" table, filtering by specified parameters with = comparisons, based on the current connection and transaction.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill (will add a table named "Group")</param>
    ''' <param name="strOrderBy">Field names to sort by, use a comma separated list of field names to specify multiple fields.</param>
    ''' <param name="scConnection">SQL connection to use (does not open or close the connection)</param>
    ''' <param name="stTransaction">SQL transaction to use (does not commit or rollback the transaction)</param>
    ''' <param name="aspParams">Array of parameters of form @param=value to filter by, with the field name as the parameter name</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lsParams As New List(Of String)
            strSelect = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            ' Every parameter compares with =, and the sort is appended after the WHERE clause.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lsParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lsParams.Count > 0 Then strSelect &= " WHERE " & Join(lsParams.ToArray(), " AND ")
            strSelect &= " ORDER BY " & ValidateGroupOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Group")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.Fill: Error retrieving data from table ""Group"": " & exp.Message, exp)
        End Try
    End Sub


    ''' <summary>
    ''' Fill a DataSet with records from the "Group" table, filtering by specified parameters with LIKE comparisons, based on the current connection and transaction.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill (will add a table named "Group")</param>
    ''' <param name="scConnection">SQL connection to use (does not open or close the connection)</param>
    ''' <param name="stTransaction">SQL transaction to use (does not commit or rollback the transaction)</param>
    ''' <param name="aspParams">Array of parameters of form @param=value to filter by, with the field name as the parameter name</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lsParams As New List(Of String)
            strSelect = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The LIKE rule is the same as in the connection-only FillLike: strings use LIKE
                ' and other types use =.
                If TypeOf spParam.Value Is String Then
                    lsParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lsParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lsParams.Count > 0 Then strSelect &= " WHERE " & Join(lsParams.ToArray(), " AND ")
            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Group")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.Fill: Error retrieving data from table ""Group"": " & exp.Message, exp)
        End Try
    End Sub
    ''' <summary>
    ''' Fill a DataSet with records from the "Group" table, filtering by specified parameters with LIKE comparisons, based on the current connection and transaction.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill (will add a table named "Group")</param>
    ''' <param name="strOrderBy">Field names to sort by, use a comma separated list of field names to specify multiple fields.</param>
    ''' <param name="scConnection">SQL connection to use (does not open or close the connection)</param>
    ''' <param name="stTransaction">SQL transaction to use (does not commit or rollback the transaction)</param>
    ''' <param name="aspParams">Array of parameters of form @param=value to filter by, with the field name as the parameter name. If the parameter value type is String a LIKE statement will be generated</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lsParams As New List(Of String)
            strSelect = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Strings use LIKE and other types use =. The validated sort is then appended
                ' after the WHERE clause.
                If TypeOf spParam.Value Is String Then
                    lsParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lsParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lsParams.Count > 0 Then strSelect &= " WHERE " & Join(lsParams.ToArray(), " AND ")
            strSelect &= " ORDER BY " & ValidateGroupOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Group")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.Fill: Error retrieving data from table ""Group"": " & exp.Message, exp)
        End Try
    End Sub


    ''' <summary>
    ''' Fill a DataSet with records from the "Group" table for a specified group, based on the current connection and transaction.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill (will add a table named "Group")</param>
    ''' <param name="scConnection">SQL connection to use (does not open or close the connection)</param>
    ''' <param name="stTransaction">SQL transaction to use (does not commit or rollback the transaction)</param>
    ''' <param name="intGroupID">Value to filter by</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal intGroupID As Integer)
        Try
            Dim strSelect As String
            strSelect = "SELECT [GroupID], [GroupName], [GroupActive] FROM [Group] WHERE [GroupID] = @GroupID"
            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@GroupID", intGroupID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Group")
                End Using
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.Fill: Error retrieving data from table ""Group"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Delete a row from the "Group" table for a specified group.
    ''' </summary>
    ''' <param name="intGroupID">Value to delete with</param>
    Friend Shared Sub Delete(ByVal intGroupID As Integer)
        Try
            Dim strDelete As String
            strDelete = "DELETE FROM [Group] WHERE [GroupID] = @GroupID"
            ' This overload opens its own connection from the global connection string. The delete
            ' therefore runs outside any transaction the caller holds and takes effect on its own.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strDelete, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@GroupID", intGroupID)
                    ' The affected row count is not read, so deleting an id that does not exist is
                    ' not an error.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.Delete: Error deleting data from table ""Group"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Delete rows from the "Group" table using specified parameters with = comparisons.
    ''' </summary>
    ''' <param name="aspParams">Array of parameters of form @param=value to filter by, with the field name as the parameter name</param>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strDelete As String
            Dim spParam As SqlParameter
            Dim lsParams As New List(Of String)
            strDelete = "DELETE FROM [Group]"
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The connection is opened before the parameter names are checked. If a check
                ' throws, the Using block still closes the connection.
                scConnection.Open()
                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' The parameter name without its @ names the column, and every condition uses
                    ' =.
                    lsParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next
                ' With no parameters the statement has no WHERE clause, so every row in the table
                ' is deleted.
                If lsParams.Count > 0 Then strDelete &= " WHERE " & Join(lsParams.ToArray(), " AND ")
                Using scCommand As New SqlCommand(strDelete, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.Delete: Error deleting data from table ""Group"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Delete a row from the "Group" table for a specified group, based on the current connection.
    ''' </summary>
    ''' <param name="scConnection">SQL connection to use (does not open or close the connection)</param>
    ''' <param name="intGroupID">Value to delete with</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                             ByVal intGroupID As Integer)
        Try
            Dim strDelete As String
            strDelete = "DELETE FROM [Group] WHERE [GroupID] = @GroupID"
            ' ExecuteNonQuery needs scConnection to be open already, and this method does not open
            ' it.
            Using scCommand As New SqlCommand(strDelete, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@GroupID", intGroupID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.Delete: Error deleting data from table ""Group"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Delete rows from the "Group" table using specified parameters with = comparisons, based on the current connection.
    ''' </summary>
    ''' <param name="scConnection">SQL connection to use (does not open or close the connection)</param>
    ''' <param name="aspParams">Array of parameters of form @param=value to filter by, with the field name as the parameter name</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                             ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strDelete As String
            Dim spParam As SqlParameter
            Dim lsParams As New List(Of String)
            strDelete = "DELETE FROM [Group]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lsParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause, so every row in the table is deleted.
            If lsParams.Count > 0 Then strDelete &= " WHERE " & Join(lsParams.ToArray(), " AND ")
            ' The connection must already be open, and it is left open afterwards.
            Using scCommand As New SqlCommand(strDelete, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.Delete: Error deleting data from table ""Group"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Delete a row from the "Group" table for a specified group, based on the current connection and transaction.
    ''' </summary>
    ''' <param name="scConnection">SQL connection to use (does not open or close the connection)</param>
    ''' <param name="stTransaction">SQL transaction to use (does not commit or rollback the transaction)</param>
    ''' <param name="intGroupID">Value to delete with</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal intGroupID As Integer)
        Try
            Dim strDelete As String
            strDelete = "DELETE FROM [Group] WHERE [GroupID] = @GroupID"
            ' The connection must be open, and the transaction must belong to it. Nothing is
            ' committed here, so the delete takes effect only when the caller commits.
            Using scCommand As New SqlCommand(strDelete, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@GroupID", intGroupID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.Delete: Error deleting data from table ""Group"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Delete rows from the "Group" table using specified parameters with = comparisons, based on the current connection and transaction.
    ''' </summary>
    ''' <param name="scConnection">SQL connection to use (does not open or close the connection)</param>
    ''' <param name="stTransaction">SQL transaction to use (does not commit or rollback the transaction)</param>
    ''' <param name="aspParams">Array of parameters of form @param=value to filter by, with the field name as the parameter name</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strDelete As String
            Dim spParam As SqlParameter
            Dim lsParams As New List(Of String)
            strDelete = "DELETE FROM [Group]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lsParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause, so every row in the table is deleted,
            ' inside the caller's transaction.
            If lsParams.Count > 0 Then strDelete &= " WHERE " & Join(lsParams.ToArray(), " AND ")
            Using scCommand As New SqlCommand(strDelete, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbGroup.Delete: Error deleting data from table ""Group"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Filters a specified DataTable with the "Group" table schema using specified parameters with = comparisons, returning the first matching DataRow. If no rows match, returns nothing.
    ''' </summary>
    ''' <param name="dtTable">Datatable with "Group" schema to filter</param>
    ''' <param name="aspParams">Array of parameters of form @param=value to filter by, with the field name as the parameter name</param>
    ''' <returns>Filtered datarow</returns>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDbGroup.clsRalbetoDtGroup, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbGroup.clsRalbetoDrGroup
        Dim parCurrent As SqlParameter
        Dim adrRows() As clsRalbetoDbGroup.clsRalbetoDrGroup
        Dim astrParams As New List(Of String)

        ' With an empty parameter list the filter is empty, which selects every row, so the first
        ' row of the table comes back.
        Try
            ' Condition elements
            For Each parCurrent In aspParams
                ' The same @column naming rule applies here. Only the first character is removed
                ' and the name is not bracketed, because this builds a DataTable filter
                ' expression, not SQL.
                If Not parCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parCurrent.ParameterName)
                End If
                If TypeOf parCurrent.Value Is String Then
                    ' Text is wrapped in single quotes with each quote doubled, so O'Neil becomes
                    ' 'O''Neil'. This test comes before IsNumeric, so the string "12" is compared
                    ' as text and not as a number.
                    astrParams.Add(parCurrent.ParameterName.Substring(1) _
                        & " = '" & CStr(parCurrent.Value).Replace("'", "''") & "'")
                ElseIf TypeOf parCurrent.Value Is Boolean Then
                    ' Boolean is tested before IsNumeric so that the value is always written as
                    ' True or False.
                    astrParams.Add(parCurrent.ParameterName.Substring(1) _
                        & " = " & CStr(CBool(parCurrent.Value)))
                ElseIf TypeOf parCurrent.Value Is DateTime Then
                    astrParams.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, _
                        parCurrent.ParameterName.Substring(1) _
                        & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", parCurrent.Value))
                ElseIf IsNumeric(parCurrent.Value) Then
                    ' The invariant culture keeps the decimal point a dot, so 2.5 is written as
                    ' "2.5" even where the current culture would write "2,5".
                    astrParams.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, _
                        parCurrent.ParameterName.Substring(1) _
                        & " = {0}", parCurrent.Value))
                ElseIf TypeOf parCurrent.Value Is System.Guid Then
                    ' A Guid is compared in its quoted string form.
                    astrParams.Add(parCurrent.ParameterName.Substring(1) _
                                   & " = '" & parCurrent.Value.ToString() & "'")
                Else
                    ' Any other value type stops the lookup with this message, and the catch below
                    ' wraps it.
                    Throw New ApplicationException("Cannot select by data type '" _
                        & parCurrent.Value.GetType.ToString _
                         & "' on field [" & parCurrent.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Find rows
            adrRows = DirectCast(dtTable.Select(String.Join(" AND ", astrParams.ToArray())), clsRalbetoDbGroup.clsRalbetoDrGroup())

            ' Check rows
            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                ' When no row matches, Nothing is returned rather than an exception being thrown,
                ' so callers must check the result.
                Return Nothing
            Else
                ' When several rows match, only the first row in the order Select returns them is
                ' given back. The DirectCast above throws if that array is not an array of
                ' clsRalbetoDrGroup.
                Return adrRows(0)
            End If

        Catch exp As ThreadAbortException
            ' An abort is rethrown unchanged and is not wrapped.
            Throw
        Catch exp As Exception
            ' Filter syntax errors and failed casts are wrapped here, with the original kept as
            ' the inner exception.
            Throw New ApplicationException("clsRalbetoDbGroup.LookupDataRowFromTable: Error filtering data in table ""Group"": " & exp.Message, exp)
        End Try
    End Function

    ''' <summary>
    ''' Checks that a sort expression holds only column names, each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">Comma separated list of field names to sort by</param>
    ''' <returns>The unchanged sort expression, or (SELECT NULL) for Nothing</returns>
    Private Shared Function ValidateGroupOrderBy(ByVal strOrderBy As String) As String
        Dim strItem As String
        ' Nothing is not checked and leaves the rows unsorted.
        If strOrderBy Is Nothing Then Return "(SELECT NULL)"
        For Each strItem In strOrderBy.Split(","c)
            ' Each comma-separated item must be one column name, bare or in brackets and
            ' optionally dotted, followed by an optional ASC or DESC in any case. "GroupName DESC,
            ' [GroupID]" passes, and "GroupID + 1" fails at the plus sign. An empty string or a
            ' trailing comma produces an empty item, and that item fails too.
            If Not Regex.IsMatch(strItem, "^\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next
        Return strOrderBy
    End Function


#End Region



End Class

#End Region
