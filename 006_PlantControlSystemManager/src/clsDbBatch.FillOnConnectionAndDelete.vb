' Reads rows of the Batch table into a caller-supplied DataSet under the table name "Batch", and
' deletes Batch rows by ID. The fill variants differ only in how the SELECT is finished: no
' filter, a filter on fldBatchID, or a WHERE clause built from the names of the SqlParameter
' objects passed in. Each can also be followed by ORDER BY with the text from OrderByTerm, and
' each can run inside the caller's SqlTransaction. Fill methods use the connection they are given,
' while Delete opens its own from modGlobals.Connection.PcsConnectionString. Every method lets
' ThreadAbortException pass unchanged and wraps any other failure in an ApplicationException that
' keeps the original as InnerException.
Option Explicit On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatch

    ''' <summary>
    ''' Loads every row and all sixteen listed columns of Batch with no filter. The connection may
    ''' be open or closed: SqlDataAdapter.Fill opens a closed connection for the call and closes it
    ''' again, and leaves an open one open. Rows are added to the DataSet table named "Batch", which
    ''' is created with the query's columns if absent. If that table already has a primary key,
    ''' matching rows are refreshed rather than added twice.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Const cstrSELECT As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
        Try
            ' Create a new command from the connection object.
            Using scCommand As SqlCommand = New SqlCommand(cstrSELECT, scConnection)
                ' Seconds the server may take before the command fails with a timeout error, which
                ' the generic Catch below then wraps.
                scCommand.CommandTimeout = 30
                ' Create the DataAdapter service process request and fill the DataSet.
                Using da As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ' The table name "Batch" is the key callers use to find these rows in
                    ' dsDataSet.Tables; every fill method in this class writes to the same table.
                    da.Fill(dsDataSet, "Batch")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrowing the abort as is keeps thread termination from being turned into an
            ' ApplicationException and reported as a data error.
            Throw
        Catch ex As Exception
            ' The inner exception is kept, so the SqlException details such as its number and
            ' server message stay available to whoever catches this.
            Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' strOrderBy is appended verbatim after ORDER BY, so it must be a valid column list such as
    ''' "[fldBatchDate] DESC". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        ' The trailing space in the constant separates ORDER BY from the term returned by
        ' OrderByTerm. The sort text becomes part of the command text itself, unlike the filter
        ' values in the parameterised variants.
        Const cstrSELECT As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] ORDER BY "
        Try
            ' Create a new command from the connection object.
            Using scCommand As SqlCommand = New SqlCommand(cstrSELECT & OrderByTerm(strOrderBy), scConnection)
                scCommand.CommandTimeout = 30
                ' Create the DataAdapter service process request and fill the DataSet.
                Using da As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Batch")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Sort failures report under the same "clsDbBatch.Fill" prefix as the unsorted
            ' variants, so the inner exception and stack trace are what identify the failing
            ' query.
            Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Sub
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Const cstrSELECT As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
        Try
            Dim strSQL As String
            Dim alstrWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' Build SELECT statement.
            strSQL = cstrSELECT

            ' When the caller passes no parameters, the loop runs zero times. If Nothing is passed
            ' explicitly for the array, the loop throws NullReferenceException, which the generic
            ' Catch wraps.
            For Each spParam In aspParams
                ' A name without the leading '@' would give a column reference and placeholder
                ' that do not match, so it is rejected before any SQL is sent. This throw is
                ' inside the Try, so the generic Catch wraps it again in a second
                ' ApplicationException with the "clsDbBatch.Fill" prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so "@fldBatchNo" becomes the column
                ' [fldBatchNo]. Whether the column exists in Batch is not checked here; an unknown
                ' column fails at the server instead.
                alstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' WHERE is added only when there is at least one condition; otherwise the unfiltered
            ' SELECT is sent unchanged.
            If alstrWhere.Count > 0 Then
                ' Because the conditions are joined with " AND ", a row must satisfy every
                ' supplied parameter; OR conditions cannot be expressed through this overload.
                strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If

            ' Create a new command from the connection object.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached as they are, so their Value,
                ' SqlDbType and Size reach the server unchanged. A SqlParameter can belong to only
                ' one SqlParameterCollection, so callers pass instances not already attached to
                ' another command.
                scCommand.Parameters.AddRange(aspParams)
                ' Create the DataAdapter service process request and fill the DataSet.
                Using da As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Batch")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the same WHERE clause as the unsorted ParamArray Fill, then adds ORDER BY afterwards.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Const cstrSELECT As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
        Try
            Dim strSQL As String
            Dim alstrWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' Build SELECT statement.
            strSQL = cstrSELECT
            ' Each parameter contributes exactly one condition, and the conditions appear in the
            ' order the parameters were passed.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If
            ' ORDER BY is appended after the optional WHERE because SQL requires that order. With
            ' no parameters the result is the whole table followed by the sort clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a new command from the connection object.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameter names added here must match the placeholders already written into
                ' the WHERE clause above.
                scCommand.Parameters.AddRange(aspParams)
                ' Create the DataAdapter service process request and fill the DataSet.
                Using da As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Batch")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Sub
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Const cstrSELECT As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
        Try
            Dim strSQL As String
            Dim alstrWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' Build SELECT statement.
            strSQL = cstrSELECT
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A parameter typed as NVarChar whose Value is not a String, or is
                ' still Nothing, takes the equality branch.
                If TypeOf spParam.Value Is String Then
                    alstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Under the default ANSI_NULLS setting, = against a parameter holding
                    ' DBNull.Value matches no rows, including rows where the column is NULL.
                    alstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If

            ' Create a new command from the connection object.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Create the DataAdapter service process request and fill the DataSet.
                Using da As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Batch")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' As in every method here, an abort is rethrown before the generic handler can wrap
            ' it.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Sub
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Const cstrSELECT As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
        Try
            Dim strSQL As String
            Dim alstrWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' Build SELECT statement.
            strSQL = cstrSELECT
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The same runtime String test as FillLike decides between LIKE and = for each
                ' parameter.
                If TypeOf spParam.Value Is String Then
                    alstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If
            ' Appended after the optional WHERE, so the clause order stays SELECT, WHERE, ORDER BY
            ' even when no parameters were given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a new command from the connection object.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Create the DataAdapter service process request and fill the DataSet.
                Using da As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Batch")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the rows whose fldBatchID equals the argument. If no row matches, no error is raised;
    ''' the "Batch" table is created with its columns if absent, and otherwise left unchanged.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldBatchID As Int64)
        Const cstrSELECT As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] WHERE [fldBatchID] = @fldBatchID"
        Try
            ' Create a new command from the connection object.
            Using scCommand As SqlCommand = New SqlCommand(cstrSELECT, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Int64 argument, so the placeholder is
                ' sent as bigint.
                scCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)
                ' Create the DataAdapter service process request and fill the DataSet.
                Using da As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Batch")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Filters on fldBatchID like the Fill above, then appends the OrderByTerm text after the fixed
    ''' WHERE clause that ends in "ORDER BY ".
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldBatchID As Int64)
        Const cstrSELECT As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] WHERE [fldBatchID] = @fldBatchID ORDER BY "
        Try
            ' Create a new command from the connection object.
            Using scCommand As SqlCommand = New SqlCommand(cstrSELECT & OrderByTerm(strOrderBy), scConnection)
                scCommand.CommandTimeout = 30
                ' This name must match the @fldBatchID placeholder in the constant, or the server
                ' reports an undeclared variable.
                scCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)
                ' Create the DataAdapter service process request and fill the DataSet.
                Using da As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Batch")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same unfiltered query as the first Fill, but with the command enlisted in
    ''' stTransaction. SqlClient requires a command on a connection with a pending local transaction
    ''' to carry that transaction, and stTransaction must belong to scConnection. This is the
    ''' overload to use inside a transaction, and the read then sees that transaction's uncommitted
    ''' changes.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Const cstrSELECT As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
        Try
            ' Create a new command from the connection object.
            Using scCommand As SqlCommand = New SqlCommand(cstrSELECT, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Create the DataAdapter service process request and fill the DataSet.
                Using da As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Batch")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Transactional counterpart of the unfiltered FillSort; the sort term is appended to the
    ''' constant that ends in "ORDER BY ".
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Const cstrSELECT As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] ORDER BY "
        Try
            ' Create a new command from the connection object.
            Using scCommand As SqlCommand = New SqlCommand(cstrSELECT & OrderByTerm(strOrderBy), scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Create the DataAdapter service process request and fill the DataSet.
                Using da As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Batch")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Transactional counterpart of the ParamArray Fill: the same equality WHERE clause, run on
    ''' stTransaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Const cstrSELECT As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
        Try
            Dim strSQL As String
            Dim alstrWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' Build SELECT statement.
            strSQL = cstrSELECT

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter becomes "[column] = @name", exactly as in the non-transactional
                ' overload.
                alstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If

            ' Create a new command from the connection object.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Create the DataAdapter service process request and fill the DataSet.
                Using da As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Batch")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Transactional, equality-filtered and sorted. With no parameters, the query reduces to the
    ''' whole table followed by ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Const cstrSELECT As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
        Try
            Dim strSQL As String
            Dim alstrWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' Build SELECT statement.
            strSQL = cstrSELECT
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If
            ' The sort term always comes last, after any WHERE clause built above.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a new command from the connection object.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Create the DataAdapter service process request and fill the DataSet.
                Using da As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Batch")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Transactional counterpart of FillLike: string values use LIKE, all other values use =, and
    ''' the command runs on stTransaction.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Const cstrSELECT As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
        Try
            Dim strSQL As String
            Dim alstrWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' Build SELECT statement.
            strSQL = cstrSELECT
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The LIKE-or-= choice follows the runtime type of Value, as in FillLike.
                If TypeOf spParam.Value Is String Then
                    alstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If

            ' Create a new command from the connection object.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Create the DataAdapter service process request and fill the DataSet.
                Using da As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Batch")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Transactional counterpart of FillLikeSort. Because the rows are read inside stTransaction,
    ''' edits made earlier in that transaction are visible in the result.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Const cstrSELECT As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
        Try
            Dim strSQL As String
            Dim alstrWhere As New List(Of String)
            Dim spParam As SqlParameter

            ' Build SELECT statement.
            strSQL = cstrSELECT
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    alstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If
            ' Placed after the WHERE clause so the statement stays valid whether or not any
            ' parameters were supplied.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a new command from the connection object.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Create the DataAdapter service process request and fill the DataSet.
                Using da As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Batch")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the rows for one fldBatchID inside stTransaction, using the same fixed statement and
    ''' bigint parameter as the non-transactional ID overload.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchID As Int64)
        Const cstrSELECT As String = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] WHERE [fldBatchID] = @fldBatchID"
        Try
            ' Create a new command from the connection object.
            Using scCommand As SqlCommand = New SqlCommand(cstrSELECT, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The parameter is added after the command is bound to the transaction; the order
                ' of these two steps does not affect the result.
                scCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)
                ' Create the DataAdapter service process request and fill the DataSet.
                Using da As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    da.Fill(dsDataSet, "Batch")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the Batch rows whose fldBatchID equals the argument, using a connection it opens
    ''' itself from modGlobals.Connection.PcsConnectionString. Because that connection is separate,
    ''' the delete runs outside any transaction the caller holds and commits on its own. A row
    ''' locked by such a transaction can make this call wait until the timeout. The affected-row
    ''' count from ExecuteNonQuery is discarded, so deleting an ID that does not exist completes
    ''' without error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldBatchID As Int64)
        Const cstrDELETE As String = "DELETE FROM [Batch] WHERE [fldBatchID] = @fldBatchID"
        Try
            ' Disposing the connection at End Using closes it even if Open or the delete throws,
            ' so the explicit Close below matters only on the success path.
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open connection.
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(cstrDELETE, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)
                    ' If another table's foreign key still references this row, the server rejects
                    ' the delete with a SqlException, which the Catch below wraps.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close connection.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Delete failures use their own "clsDbBatch.Delete" prefix, so log messages
            ' distinguish them from fill failures.
            Throw New ApplicationException("clsDbBatch.Delete: Error deleting data from table ""Batch"": " & ex.Message, ex)
        End Try
    End Sub
End Class
