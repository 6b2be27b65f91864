' Reads rows of the BatchProductTemplate table through ADO.NET, always selecting the same seven
' columns. The Get functions run on a connection and transaction the caller owns and return a new
' clsDsBatchProductTemplate. The Fill subs load rows into a DataSet the caller supplies, either on
' their own connection from Connection.PcsConnectionString or on a passed connection with no
' transaction. Overloads that take SqlParameter arrays turn each parameter name into a column
' condition joined by AND, and the Like variants switch string values to LIKE. Sort variants
' append an ORDER BY clause built from OrderByTerm, and every failure except a thread abort is
' rethrown as an ApplicationException carrying the original as InnerException.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchProductTemplate

#Region "Get Data"
    ''' <summary>
    ''' Gets data from database.
    ''' </summary>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction</param>
    ''' <returns>Dataset with data</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ByVal lngfldBatchProductTemplateID As Long) As clsDsBatchProductTemplate
        ' Declared outside the Try so it can be returned after it; it is assigned only once the
        ' command and adapter exist, and any earlier failure leaves the function through the Throw
        ' below, so an unassigned value is not returned.
        Dim dsDataSet As clsDsBatchProductTemplate
        Try
            ' An ID with no matching row still returns the dataset, with an empty
            ' BatchProductTemplate table, rather than Nothing.
            Dim strSql As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]" & _
             " FROM [BatchProductTemplate] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

            ' Passing stTransaction makes the read part of the caller's transaction, so it sees
            ' that transaction's own uncommitted changes; the connection and transaction belong to
            ' the caller and are not disposed here.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' After 30 seconds the command is abandoned with a SqlException, which the general
                ' Catch below wraps.
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, so the ID is sent as
                ' bigint.
                cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    dsDataSet = New clsDsBatchProductTemplate
                    ' Rows go into the table named BatchProductTemplate, which Fill creates if the
                    ' dataset does not already define it.
                    daAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so the general handler below does not wrap it.
            Throw
        Catch ex As Exception
            ' Any other error, including connection and SQL errors, is wrapped; the message prefix
            ' names the class and method, and the original exception stays available as
            ' InnerException.
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Gets a record from database.
    ''' </summary>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction</param>
    ''' <returns>Dataset with a row of data.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ByVal lngfldBatchProductTemplateID As Long) As clsDsBatchProductTemplate
        ' Same query, binding and transaction use as GetDataSet; the two differ only in the method
        ' name placed in the error message.
        Dim dsDataSet As clsDsBatchProductTemplate
        Try
            Dim strSql As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]" & _
             " FROM [BatchProductTemplate] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

            ' The caller's transaction must be attached here, because a SqlCommand on a connection
            ' with a pending local transaction fails to execute unless it carries that
            ' transaction.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    dsDataSet = New clsDsBatchProductTemplate
                    daAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.GetRecord: Error retrieving data from table ""BatchProductTemplate"": " & _
             ex.Message, ex)
        End Try

        Return dsDataSet
    End Function 'GetRecord

    ''' <summary>
    ''' Gets a record from database according to passed parameters.
    ''' </summary>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction</param>
    ''' <returns>Dataset with row(s) of data satisfying parameters passed.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchProductTemplate
        ' Returns every row whose columns equal all the supplied parameter values; with no
        ' parameters the query has no WHERE clause and returns the whole table.
        Dim dsDataSet As clsDsBatchProductTemplate
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]" & _
             " FROM [BatchProductTemplate]"

            ' Each parameter name doubles as the column name, so @fldBatchProductTemplateActive
            ' with value True yields [fldBatchProductTemplateActive] =
            ' @fldBatchProductTemplateActive. Names are not checked against the selected columns,
            ' so an unknown column fails only when SQL Server runs the query. Passing Nothing as
            ' the array makes this loop throw a NullReferenceException, which is wrapped like any
            ' other error.
            For Each spParam As SqlParameter In aspParams
                ' A name without a leading '@' stops the method before any SQL runs; because the
                ' throw sits inside the Try it reaches the caller wrapped, as in
                ' "clsDbBatchProductTemplate.GetRecord: Error retrieving data from table
                ' "BatchProductTemplate": Parameter name missing leading '@'. Parameter: fldX".
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spParam.ParameterName)
                End If

                ' Trim strips every '@' at both ends of the name, so @Name and @@Name both map to
                ' column [Name], while the placeholder after the operator keeps the name exactly
                ' as given.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Conditions are joined with AND, so two parameters give WHERE [a] = @a AND [b] = @b;
            ' an empty ParamArray leaves lstWhere empty and the WHERE is skipped.
            If lstWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The caller's SqlParameter objects themselves are attached to this command.
                ' ADO.NET lets a parameter belong to only one parameter collection, so callers
                ' should create new parameter objects for each call rather than reuse ones already
                ' attached to another command.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    dsDataSet = New clsDsBatchProductTemplate
                    daAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.GetRecord: Error retrieving data from table ""BatchProductTemplate"": " & _
             ex.Message, ex)
        End Try

        Return dsDataSet
    End Function 'GetRecord

    ''' <summary>
    ''' Gets data from database according to passed parameters that are supplied to command
    ''' as is i.e. without any regards to record type.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchProductTemplate
        ' Works like GetRecord with parameters, except that string values are compared with LIKE
        ' so wildcards in the value take effect: @fldBatchProductTemplateName set to "Mix%"
        ' matches every name starting with Mix. Callers must escape % and _ where they are meant
        ' literally.
        Dim dsDataSet As clsDsBatchProductTemplate
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]" & _
                     " FROM [BatchProductTemplate]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If

                ' The choice depends only on the runtime type of Value: a String gets LIKE,
                ' anything else, including Nothing and DBNull.Value, gets =. Under SQL Server's
                ' default ANSI_NULLS setting an = comparison with a null value matches no rows.
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' A single call may mix LIKE conditions for strings with = conditions for other types;
            ' all are joined with AND.
            If lstWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    dsDataSet = New clsDsBatchProductTemplate
                    daAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.GetRecord: Error retrieving data from table ""BatchProductTemplate"": " & _
             ex.Message, ex)
        End Try

        Return dsDataSet
    End Function 'GetRecordLike

    ''' <summary>
    ''' Gets data from database.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Loads the whole table into the caller's DataSet on a connection opened and disposed
        ' here, outside any transaction the caller may hold.
        Try
            Dim strSql As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode]," & _
              " [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]" & _
               " FROM [BatchProductTemplate]"

            ' The Using block closes and disposes the connection even when Open or Fill throws, so
            ' no connection is left open by this method.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        ' Rows are added to the caller's BatchProductTemplate table. If that table
                        ' has a primary key, rows with a matching key are refreshed; without one,
                        ' a second Fill appends duplicate rows, so callers that reload should
                        ' clear the table first.
                        daAdapter.Fill(dsDataSet, "BatchProductTemplate")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The Fill, FillSort, FillLike and FillLikeSort overloads share this ".Fill" prefix,
            ' so the InnerException is what tells which query failed.
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gets data from database.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            ' The text from OrderByTerm is concatenated into the SQL, not passed as a parameter,
            ' so it must already be a valid ORDER BY expression; it follows FROM directly because
            ' this query has no WHERE.
            Dim strSql As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]" & _
                 " FROM [BatchProductTemplate]" & _
                 " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "BatchProductTemplate")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gets data from database according to passed parameters.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Combines the equality filter of GetRecord with a connection of its own; with no
        ' parameters it loads the whole table, same as Fill with only a DataSet.
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]" & _
             " FROM [BatchProductTemplate]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spParam.ParameterName)
                End If

                ' The trimmed name becomes the column and the untrimmed name the placeholder,
                ' exactly as in GetRecord.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' Parameters are attached only after the SQL text is final; every placeholder
                    ' in the WHERE has a matching parameter because both come from the same array.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "BatchProductTemplate")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gets data from database according to passed parameters.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Equality filter plus sorting, loaded into the caller's DataSet on a connection of its
        ' own.
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]" & _
             " FROM [BatchProductTemplate]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spParam.ParameterName)
                End If

                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' ORDER BY must come after WHERE, so it is appended only once the conditions are in
            ' place; one parameter gives FROM [BatchProductTemplate] WHERE [x] = @x ORDER BY
            ' followed by the OrderByTerm result.
            strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "BatchProductTemplate")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try
    End Sub 'Fill

    ''' <summary>
    ''' Gets data from database according to passed parameters that are supplied to command
    ''' as is i.e. without any regards to record type.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Own-connection counterpart of GetRecordLike: string values use LIKE, others use =, and
        ' the rows are added to the caller's DataSet instead of a new one.
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]" & _
             " FROM [BatchProductTemplate]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spParam.ParameterName)
                End If

                ' A parameter created with an explicit SqlDbType but holding a String value still
                ' gets LIKE, since only the value's type is tested.
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "BatchProductTemplate")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gets data from database according to passed parameters that are supplied to command
    ''' as is i.e. without any regards to record type.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Adds an ORDER BY to the FillLike query; the LIKE or = choice per parameter and the AND
        ' joining are unchanged.
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]" & _
             " FROM [BatchProductTemplate]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spParam.ParameterName)
                End If

                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Appended after the optional WHERE so the statement stays valid whether or not any
            ' parameters were given.
            strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "BatchProductTemplate")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gets data from database.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldBatchProductTemplateID As Long)
        ' Loads the rows whose ID equals lngfldBatchProductTemplateID into the caller's DataSet on
        ' its own connection; unlike GetRecord it runs outside any transaction the caller holds.
        Try
            Dim strSql As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]" & _
             " FROM [BatchProductTemplate] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' Bound as bigint from the Long, as in GetDataSet.
                    cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "BatchProductTemplate")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gets data from database.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldBatchProductTemplateID As Long)
        Try
            ' The OrderByTerm result is appended even though the WHERE fixes a single ID value, so
            ' the ordering matters only if more than one row has that ID.
            Dim strSql As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]" & _
                 " FROM [BatchProductTemplate] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID" & _
                 " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

                    Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "BatchProductTemplate")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gets data from database.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' Uses the caller's connection and sets no transaction. DataAdapter.Fill opens a closed
        ' connection and closes it again afterwards, while an already open one is left open and is
        ' not disposed here. If the connection has a pending local transaction, execution fails
        ' because this command carries none.
        Try
            Dim strSql As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]" & _
             " FROM [BatchProductTemplate]"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gets data from database.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        ' Same connection handling as Fill with a connection, with the ORDER BY text from
        ' OrderByTerm spliced in after FROM.
        Try
            Dim strSql As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]" & _
                 " FROM [BatchProductTemplate]" & _
                 " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gets data from database according to passed parameters.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Equality filter on the caller's connection; as in the other parameter overloads, a name
        ' lacking '@' aborts before the command is created or the connection used.
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo]" & _
             " FROM [BatchProductTemplate]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                     spParam.ParameterName)
                End If

                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstWhere.Count > 0 Then strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' The command and adapter are disposed when their Using blocks end, but the
                ' connection stays with the caller.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "BatchProductTemplate")
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Fill: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try
    End Sub 'Fill

#End Region

End Class
