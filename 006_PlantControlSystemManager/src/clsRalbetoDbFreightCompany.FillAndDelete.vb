' Loads rows of the FreightCompany table into a caller's DataSet and deletes rows by ID, all
' through SqlClient with parameterized commands and a 15-second timeout. Overloads differ in who
' owns the connection: the ID-only Fill, FillSort and Delete open and close their own from the
' global connection string, while the rest run on a connection the caller passes in, optionally
' inside the caller's transaction. Filters come from a fixed ID or from a ParamArray of
' SqlParameters whose names double as column names. Sorted variants pass their ORDER BY text
' through ValidateOrderBy first. Any failure other than a thread abort is rethrown as an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbFreightCompany

    ''' <summary>
    ''' Reads the rows whose FreightCompanyID equals the given ID on a connection it creates itself,
    ''' so it cannot join a caller's transaction. No match adds no rows.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intFreightCompanyID As Integer)

        Try

            ' The ID is bound as a parameter rather than concatenated into the text, so only the
            ' placeholder appears in the SQL.
            Dim strSql As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]" + _
                                   " WHERE [FreightCompanyID] = @FreightCompanyID"

            ' The connection is owned and disposed here. Using closes it even when Fill throws,
            ' before the Catch blocks run.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    ' A query running past 15 seconds raises a SqlException, which the Catch below
                    ' wraps.
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer argument, giving an int
                    ' parameter.
                    scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                    Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Rows are appended to the DataSet table named "FreightCompany", which
                        ' Fill creates if it is absent. Without a primary key on that table,
                        ' calling again on the same DataSet duplicates rows rather than refreshing
                        ' them.
                        daDataAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using
                End Using

                ' Closing explicitly returns the connection to the pool before End Using disposes
                ' it. Dispose alone would also close it.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts are rethrown as they are so they are not disguised as data errors by
            ' the general handler below.
            Throw
        Catch ex As Exception
            ' Wraps every other failure, whether connect, timeout or SQL error, with the table
            ' name and keeps the original as InnerException for diagnosis.
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Same lookup as the ID overload of Fill, with the result ordered by a validated sort
    ''' expression.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intFreightCompanyID As Integer)

        Try

            ' ValidateOrderBy runs while the string is built, so an invalid sort throws before any
            ' connection is opened. For example, "freightcompanydescription desc" gives "... ORDER
            ' BY [FreightCompanyDescription] DESC".
            Dim strSql As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]" + _
                                   " WHERE [FreightCompanyID] = @FreightCompanyID ORDER BY " + ValidateOrderBy(strOrderBy)

            ' The connection lifetime matches the ID overload of Fill: opened here and disposed by
            ' Using.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                    Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        daDataAdapter.Fill(dsDataSet, "FreightCompany")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Reads the whole table on the caller's connection, which this method neither opens nor
    ''' disposes. SqlDataAdapter.Fill opens a closed connection and closes it again, and it leaves
    ''' an already open one open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)

        Try

            ' With no WHERE clause, every row is returned.
            Dim strSql As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            ' The command is disposed here, but the connection passed in stays with the caller.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Whole-table read on the caller's connection, sorted by the validated ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)

        Try

            ' The sort text is appended only after ValidateOrderBy has rebuilt it from known
            ' column names.
            Dim strSql As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]" + _
                                   " ORDER BY " + ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim saWhere As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            For Each spParam In aspParams
                ' The name must start with @ because it serves both as the SQL placeholder and,
                ' once stripped, as the column name. The check runs before anything is sent to the
                ' server.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                ' Trim removes every leading and trailing @ and brackets the rest as the column. A
                ' name that matches no column makes the server reject the query, which surfaces as
                ' the wrapped exception.
                saWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
            Next spParam
            ' When saWhere is empty, no WHERE is added, so an empty ParamArray means no filter.
            If saWhere.Count > 0 Then strSql += " WHERE " + Join(saWhere.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached, not copies. ADO.NET refuses
                ' a parameter that already belongs to another command's collection, so pass fresh
                ' parameters on each call.
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Equality-filtered read like the ParamArray overload of Fill, then sorted by a validated
    ''' expression.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim saWhere As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                saWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
            Next spParam
            ' WHERE must be appended before ORDER BY, because SQL requires that order.
            If saWhere.Count > 0 Then strSql += " WHERE " + Join(saWhere.ToArray, " AND ")
            ' Sorting applies even when there are no filters, giving an ordered whole-table read.
            strSql += " ORDER BY " + ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' As in the unsorted overload, the caller's parameter objects become owned by this
                ' command's collection.
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim saWhere As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                ' The choice rests on the runtime type of Value. Nothing, DBNull, numbers and
                ' Booleans all fall to "=".
                If TypeOf spParam.Value Is String Then
                    saWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
                Else
                    saWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                End If
            Next spParam
            ' Mixed conditions are still joined with AND, so every parameter must hold for a row
            ' to be returned.
            If saWhere.Count > 0 Then strSql += " WHERE " + Join(saWhere.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' LIKE or equality filtering as in FillLike, followed by a validated ORDER BY.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim saWhere As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    saWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
                Else
                    saWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                End If
            Next spParam
            If saWhere.Count > 0 Then strSql += " WHERE " + Join(saWhere.ToArray, " AND ")
            ' ORDER BY is appended last, after any WHERE clause.
            strSql += " ORDER BY " + ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' ID lookup on the caller's connection, with no transaction. Connection handling is left to
    ''' SqlDataAdapter.Fill, as in the other caller-connection overloads.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal intFreightCompanyID As Integer)

        Try

            Dim strSql As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]" + _
                                   " WHERE [FreightCompanyID] = @FreightCompanyID"

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The ID parameter is created here, so unlike the ParamArray overloads no caller
                ' parameter object is consumed.
                scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' ID lookup on the caller's connection, sorted. With a single ID, the sort only orders rows
    ''' that share that ID.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
                               ByVal intFreightCompanyID As Integer)

        Try

            Dim strSql As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]" + _
                                   " WHERE [FreightCompanyID] = @FreightCompanyID ORDER BY " + ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Whole-table read enlisted in the caller's transaction. The transaction must belong to
    ''' scConnection, so the connection is already open and stays open afterward.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        Try

            Dim strSql As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            ' Passing the transaction to the command is required. SqlClient rejects a command on a
            ' connection with a pending local transaction unless the command carries that
            ' transaction.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Transactional whole-table read, ordered by a validated sort expression.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        Try

            Dim strSql As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]" + _
                                   " ORDER BY " + ValidateOrderBy(strOrderBy)

            ' The command is enlisted in the caller's transaction. Commit or rollback remains the
            ' caller's job.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Equality-filtered read built from parameter names as in the non-transactional ParamArray
    ''' overload, run inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                           ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim saWhere As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                saWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
            Next spParam
            ' No parameters means no WHERE, so the read spans the table within the transaction.
            If saWhere.Count > 0 Then strSql += " WHERE " + Join(saWhere.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The parameters are bound after the text is built, and each placeholder in the
                ' text maps to one of them by name.
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Transactional equality filter followed by a validated ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                               ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim saWhere As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                saWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
            Next spParam
            If saWhere.Count > 0 Then strSql += " WHERE " + Join(saWhere.ToArray, " AND ")
            ' Any sort error is thrown here, before the command is created, so nothing reaches the
            ' transaction.
            strSql += " ORDER BY " + ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Transactional version of FillLike. String values use LIKE and all other values use "=".
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                               ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim saWhere As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                ' Only an actual String value switches to LIKE. A string column filtered with a
                ' non-string value still uses "=".
                If TypeOf spParam.Value Is String Then
                    saWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
                Else
                    saWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                End If
            Next spParam
            If saWhere.Count > 0 Then strSql += " WHERE " + Join(saWhere.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Transactional LIKE or equality filter with a validated ORDER BY appended.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                                   ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim saWhere As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter

            strSql = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    saWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
                Else
                    saWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                End If
            Next spParam
            If saWhere.Count > 0 Then strSql += " WHERE " + Join(saWhere.ToArray, " AND ")
            ' The validated sort text contains only known column names and ASC or DESC.
            strSql += " ORDER BY " + ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' ID lookup inside the caller's transaction on the caller's connection.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
                           ByVal stTransaction As SqlClient.SqlTransaction, ByVal intFreightCompanyID As Integer)

        Try

            Dim strSql As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]" + _
                                   " WHERE [FreightCompanyID] = @FreightCompanyID"

            ' The transaction is passed to the command so this read runs within the caller's
            ' pending work.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                Using daDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    daDataAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Fill: Error retrieving data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Deletes rows with the given ID on a connection of its own, so the delete commits on its own
    ''' and is not part of any caller's transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intFreightCompanyID As Integer)

        Try

            Dim strSql As String = "DELETE FROM [FreightCompany] WHERE [FreightCompanyID] = @FreightCompanyID"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)
                    ' The affected-row count is discarded, so deleting an ID that does not exist
                    ' completes without error.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names Delete so it can be told apart from the read errors.
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Delete: Error deleting data from table ""FreightCompany"": " + ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Rebuilds a caller's sort text from fixed pieces, so the result holds only the known column
    ''' names in their canonical casing plus ASC or DESC. Anything else throws. Callers invoke it
    ''' inside their Try, so its exception reaches the caller wrapped in another
    ''' ApplicationException.
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String

        ' Only these columns may be sorted on. A column added to the SELECT must also be listed
        ' here to be sortable.
        Dim astrColumns() As String = {"FreightCompanyID", "FreightCompanyDescription", "FreightCompanyActive"}
        Dim saTerms As New List(Of String)

        ' Nothing is rejected here. An empty string splits into one empty term, which the length
        ' check below rejects.
        If strOrderBy Is Nothing Then Throw New ApplicationException("Invalid sort expression.")

        ' Terms are split on commas. A trailing comma, as in "FreightCompanyID,", leaves an empty
        ' term that is rejected.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' An empty separator array splits on whitespace, and RemoveEmptyEntries drops runs of
            ' it. For example, "  FreightCompanyID   desc " becomes {"FreightCompanyID", "desc"}.
            Dim astrParts() As String = strTerm.Split(New Char() {}, StringSplitOptions.RemoveEmptyEntries)
            ' Each term must be a column name, optionally followed by one direction word. Three or
            ' more tokens are rejected.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid sort expression.")

            Dim strColumn As String = astrParts(0)
            ' One pair of surrounding brackets is removed, so "[FreightCompanyActive]" matches.
            ' "[]" is not at least three characters long and is left to fail the match.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            ' The match is case-insensitive, and the spelling from astrColumns is kept. The names
            ' are distinct, so at most one can match.
            Dim strMatch As String = Nothing
            For Each strName As String In astrColumns
                If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then strMatch = strName
            Next strName
            ' A name outside the list is rejected here, before it could reach the SQL text.
            If strMatch Is Nothing Then Throw New ApplicationException("Invalid sort expression.")

            ' The column is bracketed again from the canonical name, not from the caller's text.
            Dim strSortTerm As String = "[" + strMatch + "]"
            If astrParts.Length = 2 Then
                ' The direction is compared case-insensitively and written upper-case, so "desc"
                ' becomes "DESC". Without a direction, SQL sorts ascending.
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strSortTerm += " " + astrParts(1).ToUpperInvariant()
                Else
                    Throw New ApplicationException("Invalid sort expression.")
                End If
            End If
            saTerms.Add(strSortTerm)
        Next strTerm

        ' Terms keep their given order. For example, "freightcompanyactive desc,
        ' [FreightCompanyDescription]" returns "[FreightCompanyActive] DESC,
        ' [FreightCompanyDescription]".
        Return Join(saTerms.ToArray, ", ")

    End Function

End Class
