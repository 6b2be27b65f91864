Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbBatchProductTemplate

    ''' <summary>
    ''' Fill the given DataSet with the data from table "BatchProductTemplate". Note that the name of the table is used as the
    ''' TableName in the DataSet, so this name needs to be used to access this table in the DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill in</param>
    ''' <param name="strOrderBy">Comma-delimited list of columns to sort the data by (ORDER BY clause)</param>
    ''' <param name="scConnection">SqlConnection object to use. Connection must already be open!</param>
    ''' <param name="aspParams">Parameters to limit the SELECT by</param>
    ''' <remarks>No explicit transactions are used, so this call does not block! Any number of threads can 
    ''' execute this function simultanously!</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams As SqlParameter())
        ' Exact-match filter. Each parameter becomes "[column] = @column", and the conditions are
        ' joined with AND, so a row must match all of them. With no parameters there is no WHERE
        ' and every row is read, sorted by strOrderBy. No transaction is passed, so the connection
        ' must not have a pending local transaction; SqlClient refuses such commands.
        Try
            ' List to hold the field-parameter assignments for the SELECT command
            Dim astrFieldParamAssign As New List(Of String)
            ' Begin with the SELECT query part, we'll add the WHERE clause later
            Dim strCmd As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            ' For each given parameter, add it to the SELECT command and add a corresponding
            ' WHERE clause condition
            For Each spParam As SqlParameter In aspParams
                ' The column name is taken from the parameter name, so each parameter must be
                ' named "@" plus the exact column name. A name without the prefix throws before
                ' any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Example: "@fldBatchProductTemplateActive" gives
                    ' "[fldBatchProductTemplateActive] = @fldBatchProductTemplateActive". Trim
                    ' removes '@' from both ends of the name.
                    astrFieldParamAssign.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Does the SELECT command get any parameters?
            If astrFieldParamAssign.Count > 0 Then
                ' Yes; concatenate all field-parameter assignments, separated by " AND ", and 
                ' add it to the SELECT command after a " WHERE "
                strCmd += " WHERE " & Join(astrFieldParamAssign.ToArray, " AND ")
            End If
            ' Add the ORDER BY
            strCmd += " ORDER BY " & CheckOrderByClause(strOrderBy)

            ' Create a new SqlCommand object
            Using scmCommand As New SqlCommand(strCmd, scConnection)
                ' 30 seconds; a slower statement raises a SqlException, which the catch below
                ' wraps. The parameters are then added to this command's collection. A
                ' SqlParameter can belong to only one collection, so passing one already added to
                ' another command makes AddRange throw.
                scmCommand.CommandTimeout = 30
                ' Add all parameters to the SELECT command
                scmCommand.Parameters.AddRange(aspParams)
                ' Filling on an open connection leaves it open. Rows go into the table named
                ' "BatchProductTemplate". If the DataSet already has that table it is not cleared:
                ' rows are appended, or matching rows are refreshed when the table has a primary
                ' key.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the DataSet with the given Connection object
                    sdaSqlDataAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unwrapped so a thread abort keeps its own type instead of becoming an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped here: a bad parameter name, a rejected ORDER BY, or a
            ' SQL error. The original stays as InnerException.
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table " & _
                                           """BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill the given DataSet with the data from table "BatchProductTemplate". Note that the name of the table is used as the
    ''' TableName in the DataSet, so this name needs to be used to access this table in the DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill in</param>
    ''' <param name="scConnection">SqlConnection object to use. Connection must already be open!</param>
    ''' <param name="aspParams">Parameters to limit the SELECT by</param>
    ''' <remarks>No explicit transactions are used, so this call does not block! Any number of threads can 
    ''' execute this function simultanously!</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                               ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams As SqlParameter())
        ' Like FillSort, but string-valued parameters are compared with LIKE, so the caller's
        ' value carries any % or _ wildcards. There is no ORDER BY, so rows arrive in whatever
        ' order the server returns them.
        Try
            ' List to hold the field-parameter assignments for the SELECT command
            Dim astrFieldParamAssign As New List(Of String)
            ' Begin with the SELECT query part, we'll add the WHERE clause later
            Dim strCmd As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            ' For each given parameter, add it to the SELECT command and add a corresponding
            ' WHERE clause condition
            For Each spParam As SqlParameter In aspParams
                ' Parameter names double as column names, as in FillSort.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The choice depends on the runtime type of Value, not on SqlDbType. A DBNull
                    ' value takes the "=" branch, which matches no rows under the default
                    ' ANSI_NULLS setting.
                    If TypeOf (spParam.Value) Is String Then
                        ' Example: Value "Bread%" on "@fldBatchProductTemplateName" gives
                        ' "[fldBatchProductTemplateName] LIKE @fldBatchProductTemplateName" and
                        ' matches names starting with "Bread". A string without wildcards acts
                        ' like equality.
                        astrFieldParamAssign.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        astrFieldParamAssign.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            ' Does the SELECT command get any parameters?
            If astrFieldParamAssign.Count > 0 Then
                ' Yes; concatenate all field-parameter assignments, separated by " AND ", and 
                ' add it to the SELECT command after a " WHERE "
                strCmd += " WHERE " & Join(astrFieldParamAssign.ToArray, " AND ")
            End If

            ' Create a new SqlCommand object
            Using scmCommand As New SqlCommand(strCmd, scConnection)
                ' 30 seconds. A parameter already in another command's collection makes AddRange
                ' throw.
                scmCommand.CommandTimeout = 30
                ' Add all parameters to the SELECT command
                scmCommand.Parameters.AddRange(aspParams)
                ' An existing "BatchProductTemplate" table in the DataSet receives these rows
                ' without being cleared first.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the DataSet with the given Connection object
                    sdaSqlDataAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Kept unwrapped so a thread abort is not turned into an ApplicationException.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table " & _
                                           """BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill the given DataSet with the data from table "BatchProductTemplate". Note that the name of the table is used as the
    ''' TableName in the DataSet, so this name needs to be used to access this table in the DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill in</param>
    ''' <param name="strOrderBy">Comma-delimited list of columns to sort the data by (ORDER BY clause)</param>
    ''' <param name="scConnection">SqlConnection object to use. Connection must already be open!</param>
    ''' <param name="aspParams">Parameters to limit the SELECT by</param>
    ''' <remarks>No explicit transactions are used, so this call does not block! Any number of threads can 
    ''' execute this function simultanously!</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                   ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlConnection, _
                                   ByVal ParamArray aspParams As SqlParameter())
        ' Combines FillLike and FillSort: LIKE for string values, = for others, all joined with
        ' AND and sorted by strOrderBy. With no parameters every row is read. The connection must
        ' not have a pending local transaction.
        Try
            ' List to hold the field-parameter assignments for the SELECT command
            Dim astrFieldParamAssign As New List(Of String)
            ' Begin with the SELECT query part, we'll add the WHERE clause later
            Dim strCmd As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            ' For each given parameter, add it to the SELECT command and add a corresponding
            ' WHERE clause condition
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Decided by the type of Value; DBNull compares with = and matches nothing
                    ' under default ANSI_NULLS.
                    If TypeOf (spParam.Value) Is String Then
                        astrFieldParamAssign.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        astrFieldParamAssign.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            ' Does the SELECT command get any parameters?
            If astrFieldParamAssign.Count > 0 Then
                ' Yes; concatenate all field-parameter assignments, separated by " AND ", and 
                ' add it to the SELECT command after a " WHERE "
                strCmd += " WHERE " & Join(astrFieldParamAssign.ToArray, " AND ")
            End If
            ' Add the ORDER BY
            strCmd += " ORDER BY " & CheckOrderByClause(strOrderBy)

            ' Create a new SqlCommand object
            Using scmCommand As New SqlCommand(strCmd, scConnection)
                ' 30 seconds; a timeout surfaces as a wrapped SqlException.
                scmCommand.CommandTimeout = 30
                ' Add all parameters to the SELECT command
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the DataSet with the given Connection object
                    sdaSqlDataAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table " & _
                                           """BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill the given DataSet with all data from table "BatchProductTemplate". Note that the name of the table is
    ''' used as the TableName in the DataSet, so this name needs to be used to access this table in the DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill</param>
    ''' <param name="scConnection">SqlConnection object. Connection must already be open!</param>
    ''' <remarks>No explicit transactions are used, so this call does not block! Any number of 
    ''' threads can execute this function simultanously!</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal lngfldBatchProductTemplateID As Int64)
        ' Reads at most the rows whose fldBatchProductTemplateID equals the given value. An
        ' unknown ID fills no rows and raises no error, so callers must check the row count
        ' themselves.
        Try
            ' Build the SELECT query
            Dim strCmd As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

            ' Create a new SqlCommand object
            Using scmCommand As New SqlCommand(strCmd, scConnection)
                ' AddWithValue with an Int64 sends the value as BigInt. For example 42 is sent as
                ' BigInt 42.
                scmCommand.CommandTimeout = 30
                ' Add all parameters to the SELECT command
                scmCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the DataSet with the given Connection object
                    sdaSqlDataAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table " & _
                                           """BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill the given DataSet with all data from table "BatchProductTemplate". Note that the name of the table is
    ''' used as the TableName in the DataSet, so this name needs to be used to access this table in the DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill</param>
    ''' <param name="strOrderBy">Comma-delimited list of columns to sort the data by (ORDER BY clause)</param>
    ''' <param name="scConnection">SqlConnection object. Connection must already be open!</param>
    ''' <remarks>No explicit transactions are used, so this call does not block! Any number of 
    ''' threads can execute this function simultanously!</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal lngfldBatchProductTemplateID As Int64)
        ' Same as the ID Fill, plus an ORDER BY clause. The clause is checked before the
        ' command is built, so a rejected clause never reaches the server.
        Try
            ' Build the SELECT query
            Dim strCmd As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID" & _
                    " ORDER BY " & CheckOrderByClause(strOrderBy)

            ' Create a new SqlCommand object
            Using scmCommand As New SqlCommand(strCmd, scConnection)
                ' AddWithValue with an Int64 sends BigInt.
                scmCommand.CommandTimeout = 30
                ' Add all parameters to the SELECT command
                scmCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the DataSet with the given Connection object
                    sdaSqlDataAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table " & _
                                           """BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill the given DataSet with all data from table "BatchProductTemplate". Note that the name of the table is
    ''' used as the TableName in the DataSet, so this name needs to be used to access this table in the DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill</param>
    ''' <param name="scConnection">SqlConnection object. Connection must already be open!</param>
    ''' <param name="stTransaction">SqlTransaction to execute this statement in</param>
    ''' <remarks>Transaction object is used to execute this statement!</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction)
        ' Reads every row inside the caller's transaction. The transaction must belong to
        ' scConnection or SqlClient throws when the command runs. Because the read uses the same
        ' session, it sees changes the transaction has not yet committed.
        Try
            ' Build the SELECT query
            Dim strCmd As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            ' Create a new SqlCommand object
            Using scmCommand As New SqlCommand(strCmd, scConnection, stTransaction)
                ' 30 seconds. The adapter inherits both the connection and the transaction from
                ' this command.
                scmCommand.CommandTimeout = 30
                ' An existing "BatchProductTemplate" table receives the rows without being cleared
                ' first.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the DataSet with the given Connection and Transaction objects
                    sdaSqlDataAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table " & _
                                           """BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill the given DataSet with data from table "BatchProductTemplate". Note that the name of the table is
    ''' used as the TableName in the DataSet, so this name needs to be used to access this table in the DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill</param>
    ''' <param name="strOrderBy">Comma-delimited list of columns to sort the data by (ORDER BY clause)</param>
    ''' <param name="scConnection">SqlConnection object. Connection must already be open!</param>
    ''' <param name="stTransaction">SqlTransaction to execute this statement in</param>
    ''' <remarks>Transaction object is used to execute this statement!</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction)
        ' Reads every row inside the caller's transaction, sorted by strOrderBy.
        Try
            ' Build the SELECT query
            Dim strCmd As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]" & _
                    " ORDER BY " & CheckOrderByClause(strOrderBy)

            ' Create a new SqlCommand object
            Using scmCommand As New SqlCommand(strCmd, scConnection, stTransaction)
                ' The adapter inherits the command's connection and transaction, so the read takes
                ' part in that transaction.
                scmCommand.CommandTimeout = 30
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the DataSet with the given Connection and Transaction objects
                    sdaSqlDataAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table " & _
                                           """BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill the given DataSet with data from table "BatchProductTemplate". Note that the name of the table is
    ''' used as the TableName in the DataSet, so this name needs to be used to access this table in the DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill</param>
    ''' <param name="scConnection">SqlConnection object. Connection must already be open!</param>
    ''' <param name="stTransaction">SqlTransaction to execute this statement in</param>
    ''' <param name="aspParams">Parameters to limit the SELECT by</param>
    ''' <remarks>Transaction object is used to execute this statement!</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal ParamArray aspParams As SqlParameter())
        ' Exact-match filter inside the caller's transaction. A call with only three arguments
        ' binds to the overload without ParamArray; both forms read all rows. The transaction must
        ' belong to scConnection.
        Try
            ' List to hold the field-parameter assignments for the SELECT command
            Dim astrFieldParamAssign As New List(Of String)
            ' Begin with the SELECT query part, we'll add the WHERE clause later
            Dim strCmd As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            ' For each given parameter, add it to the SELECT command and add a corresponding
            ' WHERE clause condition
            For Each spParam As SqlParameter In aspParams
                ' Parameter names double as column names, so each must be "@" plus the exact
                ' column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    astrFieldParamAssign.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Does the SELECT command get any parameters?
            If astrFieldParamAssign.Count > 0 Then
                ' Yes; concatenate all field-parameter assignments, separated by " AND ", and 
                ' add it to the SELECT command after a " WHERE "
                strCmd += " WHERE " & Join(astrFieldParamAssign.ToArray, " AND ")
            End If

            ' Create a new SqlCommand object
            Using scmCommand As New SqlCommand(strCmd, scConnection, stTransaction)
                ' 30 seconds. The parameters must not already belong to another command's
                ' collection.
                scmCommand.CommandTimeout = 30
                ' Add all parameters to the SELECT command
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the DataSet with the given Connection object
                    sdaSqlDataAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table " & _
                                           """BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill the given DataSet with data from table "BatchProductTemplate". Note that the name of the table is
    ''' used as the TableName in the DataSet, so this name needs to be used to access this table in the DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill</param>
    ''' <param name="strOrderBy">Comma-delimited list of columns to sort the data by (ORDER BY clause)</param>
    ''' <param name="scConnection">SqlConnection object. Connection must already be open!</param>
    ''' <param name="stTransaction">SqlTransaction to execute this statement in</param>
    ''' <param name="aspParams">Parameters to limit the SELECT by</param>
    ''' <remarks>Transaction object is used to execute this statement!</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction, _
                               ByVal ParamArray aspParams As SqlParameter())
        ' Exact-match filter and sort, inside the caller's transaction. With no parameters every
        ' row is read.
        Try
            ' List to hold the field-parameter assignments for the SELECT command
            Dim astrFieldParamAssign As New List(Of String)
            ' Begin with the SELECT query part, we'll add the WHERE clause later
            Dim strCmd As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            ' For each given parameter, add it to the SELECT command and add a corresponding
            ' WHERE clause condition
            For Each spParam As SqlParameter In aspParams
                ' The column comes from the parameter name, with '@' trimmed from both ends.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    astrFieldParamAssign.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Does the SELECT command get any parameters?
            If astrFieldParamAssign.Count > 0 Then
                ' Yes; concatenate all field-parameter assignments, separated by " AND ", and 
                ' add it to the SELECT command after a " WHERE "
                strCmd += " WHERE " & Join(astrFieldParamAssign.ToArray, " AND ")
            End If
            ' Add the ORDER BY
            strCmd += " ORDER BY " & CheckOrderByClause(strOrderBy)

            ' Create a new SqlCommand object
            Using scmCommand As New SqlCommand(strCmd, scConnection, stTransaction)
                ' 30 seconds. The adapter uses this command's transaction.
                scmCommand.CommandTimeout = 30
                ' Add all parameters to the SELECT command
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the DataSet with the given Connection object
                    sdaSqlDataAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table " & _
                                           """BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill the given DataSet with the data from table "BatchProductTemplate". Note that the name of the table is used as the
    ''' TableName in the DataSet, so this name needs to be used to access this table in the DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill in</param>
    ''' <param name="scConnection">SqlConnection object to use. Connection must already be open!</param>
    ''' <param name="stTransaction">SqlTransaction to execute this statement in</param>
    ''' <param name="aspParams">Parameters to limit the SELECT by</param>
    ''' <remarks>Transaction object is used to execute this statement!</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                               ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction, _
                               ByVal ParamArray aspParams As SqlParameter())
        ' FillLike inside the caller's transaction: string values use LIKE with caller-supplied
        ' wildcards, other values use =. There is no ORDER BY.
        Try
            ' List to hold the field-parameter assignments for the SELECT command
            Dim astrFieldParamAssign As New List(Of String)
            ' Begin with the SELECT query part, we'll add the WHERE clause later
            Dim strCmd As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            ' For each given parameter, add it to the SELECT command and add a corresponding
            ' WHERE clause condition
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Decided by the runtime type of Value; DBNull compares with = and matches
                    ' nothing under default ANSI_NULLS.
                    If TypeOf (spParam.Value) Is String Then
                        astrFieldParamAssign.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        astrFieldParamAssign.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            ' Does the SELECT command get any parameters?
            If astrFieldParamAssign.Count > 0 Then
                ' Yes; concatenate all field-parameter assignments, separated by " AND ", and 
                ' add it to the SELECT command after a " WHERE "
                strCmd += " WHERE " & Join(astrFieldParamAssign.ToArray, " AND ")
            End If

            ' Create a new SqlCommand object
            Using scmCommand As New SqlCommand(strCmd, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' Add all parameters to the SELECT command
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the DataSet with the given Connection object
                    sdaSqlDataAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table " & _
                                           """BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill the given DataSet with the data from table "BatchProductTemplate". Note that the name of the table is used as the
    ''' TableName in the DataSet, so this name needs to be used to access this table in the DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill in</param>
    ''' <param name="strOrderBy">Comma-delimited list of columns to sort the data by (ORDER BY clause)</param>
    ''' <param name="scConnection">SqlConnection object to use. Connection must already be open!</param>
    ''' <param name="stTransaction">SqlTransaction to execute this statement in</param>
    ''' <param name="aspParams">Parameters to limit the SELECT by</param>
    ''' <remarks>Transaction object is used to execute this statement!</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                   ByVal strOrderBy As String, _
                                   ByVal scConnection As SqlConnection, _
                                   ByVal stTransaction As SqlTransaction, _
                                   ByVal ParamArray aspParams As SqlParameter())
        ' FillLikeSort inside the caller's transaction.
        Try
            ' List to hold the field-parameter assignments for the SELECT command
            Dim astrFieldParamAssign As New List(Of String)
            ' Begin with the SELECT query part, we'll add the WHERE clause later
            Dim strCmd As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            ' For each given parameter, add it to the SELECT command and add a corresponding
            ' WHERE clause condition
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' A string Value selects LIKE; for example "%Mix" matches names ending in
                    ' "Mix".
                    If TypeOf (spParam.Value) Is String Then
                        astrFieldParamAssign.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        astrFieldParamAssign.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            ' Does the SELECT command get any parameters?
            If astrFieldParamAssign.Count > 0 Then
                ' Yes; concatenate all field-parameter assignments, separated by " AND ", and 
                ' add it to the SELECT command after a " WHERE "
                strCmd += " WHERE " & Join(astrFieldParamAssign.ToArray, " AND ")
            End If
            ' Add the ORDER BY
            strCmd += " ORDER BY " & CheckOrderByClause(strOrderBy)

            ' Create a new SqlCommand object
            Using scmCommand As New SqlCommand(strCmd, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' Add all parameters to the SELECT command
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the DataSet with the given Connection object
                    sdaSqlDataAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table " & _
                                           """BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fill the given DataSet with all data from table "BatchProductTemplate". Note that the name of the table is
    ''' used as the TableName in the DataSet, so this name needs to be used to access this table in the DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill</param>
    ''' <param name="scConnection">SqlConnection object. Connection must already be open!</param>
    ''' <param name="stTransaction">SqlTransaction to execute this statement in</param>
    ''' <remarks>Transaction object is used to execute this statement!</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                           ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal lngfldBatchProductTemplateID As Int64)
        ' Reads at most the row with the given ID inside the caller's transaction. It sees that
        ' transaction's uncommitted inserts. An unknown ID fills nothing and does not throw.
        Try
            ' Build the SELECT query
            Dim strCmd As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

            ' Create a new SqlCommand object
            Using scmCommand As New SqlCommand(strCmd, scConnection, stTransaction)
                ' AddWithValue with an Int64 sends BigInt.
                scmCommand.CommandTimeout = 30
                ' Add all parameters to the SELECT command
                scmCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill the DataSet with the given Connection object
                    sdaSqlDataAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table " & _
                                           """BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete a single row from table "BatchProductTemplate".
    ''' </summary>
    ''' <param name="lngfldBatchProductTemplateID">Value for fldBatchProductTemplateID, which is the primary key of table "BatchProductTemplate"</param>
    ''' <remarks>No explicit transactions are used, so this call does not block! Any number of 
    ''' threads can execute this function simultanously!</remarks>
    Friend Shared Sub Delete(ByVal lngfldBatchProductTemplateID As Int64)
        ' Opens its own connection, so the delete commits on its own and cannot join a caller's
        ' transaction. An ID that does not exist deletes nothing; the row count from
        ' ExecuteNonQuery is ignored, so there is no error.
        Try
            ' Begin with the DELETE command
            Dim strCmd As String = "DELETE FROM [BatchProductTemplate] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

            ' Create a new Connection object
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open the connection
                scConnection.Open()
                ' Create a new SqlCommand object
                Using scmCommand As New SqlCommand(strCmd, scConnection)
                    ' 30 seconds; a timeout raises a SqlException wrapped as an
                    ' ApplicationException below.
                    scmCommand.CommandTimeout = 30
                    ' Add all parameters to the DELETE command
                    scmCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                    ' Execute the query
                    scmCommand.ExecuteNonQuery()
                End Using
                ' Close the connection
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Delete: Error deleting data from table " & _
                                           """BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete one or more rows from table "BatchProductTemplate".
    ''' </summary>
    ''' <param name="aspParams">Parameters to limit the DELETE by</param>
    ''' <remarks>No explicit transactions are used, so this call does not block! Any number of 
    ''' threads can execute this function simultanously!</remarks>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        ' With no parameters there is no WHERE clause and every row in the table is deleted. The
        ' connection is opened before the parameter names are checked; a bad name throws inside
        ' the Using block, so the connection is still disposed.
        Try
            ' List to hold the field-parameter assignments for the DELETE command
            Dim astrFieldParamAssign As New List(Of String)
            ' Begin with the DELETE command part, we'll add the WHERE clause later
            Dim strCmd As String = "DELETE FROM [BatchProductTemplate]"

            ' Create a new Connection object
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open the connection
                scConnection.Open()

                ' For each given parameter, add it to the DELETE command and add a corresponding
                ' WHERE clause condition
                For Each spParam As SqlParameter In aspParams
                    ' The column name is taken from the parameter name, so each parameter must be
                    ' "@" plus the exact column name.
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    Else
                        ' Example: "@fldBatchProductTemplateActive" with Value False gives
                        ' "[fldBatchProductTemplateActive] = @fldBatchProductTemplateActive" and
                        ' deletes every inactive template.
                        astrFieldParamAssign.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                Next
                ' Does the DELETE command get any parameters?
                If astrFieldParamAssign.Count > 0 Then
                    ' Yes; concatenate all field-parameter assignments, separated by " AND ", and 
                    ' add it to the DELETE command after a " WHERE "
                    strCmd += " WHERE " & Join(astrFieldParamAssign.ToArray, " AND ")
                End If

                ' Create a new SqlCommand object
                Using scmCommand As New SqlCommand(strCmd, scConnection)
                    ' 30 seconds. The parameters must not already belong to another command's
                    ' collection, or AddRange throws.
                    scmCommand.CommandTimeout = 30
                    ' Add all parameters to the DELETE command
                    scmCommand.Parameters.AddRange(aspParams)
                    ' Execute the query
                    scmCommand.ExecuteNonQuery()
                End Using

                ' Close the connection
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Delete: Error deleting data from table " & _
                                           """BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete a single row from table "BatchProductTemplate".
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object. Connection must already be open!</param>
    ''' <param name="lngfldBatchProductTemplateID">Value for fldBatchProductTemplateID, which is the primary key of table "BatchProductTemplate"</param>
    ''' <remarks>No explicit transactions are used, so this call does not block! Any number of 
    ''' threads can execute this function simultanously!</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                             ByVal lngfldBatchProductTemplateID As Int64)
        ' Runs on the caller's connection without a transaction. If that connection has a pending
        ' local transaction, SqlClient throws when the command executes. An unknown ID deletes
        ' nothing, silently.
        Try
            ' Begin with the DELETE command
            Dim strCmd As String = "DELETE FROM [BatchProductTemplate] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

            ' Create a new SqlCommand object
            Using scmCommand As New SqlCommand(strCmd, scConnection)
                ' AddWithValue with an Int64 sends BigInt.
                scmCommand.CommandTimeout = 30
                ' Add all parameters to the DELETE command
                scmCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                ' Execute the query
                scmCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Delete: Error deleting data from table " & _
                                           """BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Delete one or more rows from table "BatchProductTemplate".
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object. Connection must already be open!</param>
    ''' <param name="aspParams">Parameters to limit the DELETE by</param>
    ''' <remarks>No explicit transactions are used, so this call does not block! Any number of 
    ''' threads can execute this function simultanously!</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
                             ByVal ParamArray aspParams() As SqlParameter)
        ' A call with only a connection binds to this overload with an empty parameter array:
        ' there is no WHERE, and every row is deleted. This also runs without a transaction, so
        ' the connection must not have a pending local transaction.
        Try
            ' List to hold the field-parameter assignments for the DELETE command
            Dim astrFieldParamAssign As New List(Of String)
            ' Begin with the DELETE command part, we'll add the WHERE clause later
            Dim strCmd As String = "DELETE FROM [BatchProductTemplate]"

            ' For each given parameter, add it to the DELETE command and add a corresponding
            ' WHERE clause condition
            For Each spParam As SqlParameter In aspParams
                ' Parameter names double as column names; a name without '@' throws before
                ' anything is deleted.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The conditions are joined with AND, so only rows matching every parameter
                    ' are deleted.
                    astrFieldParamAssign.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Does the DELETE command get any parameters?
            If astrFieldParamAssign.Count > 0 Then
                ' Yes; concatenate all field-parameter assignments, separated by " AND ", and 
                ' add it to the DELETE command after a " WHERE "
                strCmd += " WHERE " & Join(astrFieldParamAssign.ToArray, " AND ")
            End If

            ' Create a new SqlCommand object
            Using scmCommand As New SqlCommand(strCmd, scConnection)
                ' 30 seconds. The parameters must not already belong to another command's
                ' collection.
                scmCommand.CommandTimeout = 30
                ' Add all parameters to the DELETE command
                scmCommand.Parameters.AddRange(aspParams)
                ' Execute the DELETE command
                scmCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Delete: Error deleting data from table " & _
                                           """BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Make sure an ORDER BY clause only holds column names, sort directions and separators.
    ''' </summary>
    ''' <param name="strOrderBy">Comma-delimited list of columns to sort the data by</param>
    ''' <returns>The unchanged ORDER BY clause</returns>
    Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String
        ' The ORDER BY text goes into the statement as is, not as a parameter, so only column
        ' names, each with an optional ASC or DESC, are accepted. "fldBatchProductTemplateName
        ' DESC, [BatchProductTemplateButtonOrder]" passes. Quotes, semicolons, dashes or
        ' parentheses throw. A null clause skips the check entirely.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' This is thrown inside the caller's Try block, so the caller wraps it again in its
            ' own ApplicationException with this one as InnerException.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' Null or empty comes back as a term that leaves the rows unsorted.
        Return OrderByTerm(strOrderBy)
    End Function

End Class
