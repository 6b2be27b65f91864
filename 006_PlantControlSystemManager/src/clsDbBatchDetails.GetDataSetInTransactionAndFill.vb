' Reads rows of the BatchDetails table, always selecting the same thirteen columns, through
' overloads that vary in three ways. Some run on a connection and transaction the caller supplies
' and return a new clsDsBatchDetails; others open their own connection from
' Connection.PcsConnectionString and fill a DataSet the caller supplies. Rows are filtered not at
' all, by one fldBatchDetailsID, or by a WHERE clause built from SqlParameter names using = or
' LIKE. Sort variants append an ORDER BY taken through CheckOrderBy. Every method loads into a
' table named "BatchDetails", rethrows ThreadAbortException untouched, and wraps any other failure
' in an ApplicationException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbBatchDetails

    ''' <summary>
    ''' Runs on the caller's connection inside the caller's transaction, neither opening nor closing
    ''' either, and returns a freshly created clsDsBatchDetails. Each parameter becomes one
    ''' AND-joined condition on the column of the same name. String values compare with LIKE, so the
    ''' caller supplies any % or _ wildcards; every other value, including Nothing or DBNull,
    ''' compares with =. With no parameters the statement has no WHERE and every row comes back.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchDetails
        Try
            ' Build SQL Select statement
            Dim strSQL As String
            Dim Param As SqlParameter

            ' Holds one condition per parameter, in argument order; joining them afterwards lets
            ' WHERE be added only when at least one exists.
            Dim CommandStatments As New List(Of String)()
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

            ' The prefix check throws inside the Try, so the caller receives it wrapped a second
            ' time by the general Catch below, with this text appearing after the table message.
            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' TypeOf Nothing Is String is False, so a parameter whose Value is Nothing gets =.
                ' Example: "@fldKillNumber" holding "12%" yields [fldKillNumber] LIKE
                ' @fldKillNumber, while "@fldBatchID" holding 7L yields [fldBatchID] =
                ' @fldBatchID.
                If TypeOf Param.Value Is String Then
                    ' Trim("@"c) strips '@' from both ends of the name to form the bracketed
                    ' column, so "@fldSizeID" targets [fldSizeID]; a name that matches no
                    ' BatchDetails column is only rejected by the server when Fill executes.
                    CommandStatments.Add("[" & Param.ParameterName.Trim("@"c) & "] LIKE " & Param.ParameterName)
                Else
                    CommandStatments.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
                End If
            Next

            If CommandStatments.Count > 0 Then
                ' Example: the two parameters above give " WHERE [fldBatchID] = @fldBatchID AND
                ' [fldKillNumber] LIKE @fldKillNumber"; every condition must hold for a row to be
                ' returned.
                strSQL &= " WHERE " & Join(CommandStatments.ToArray(), " AND ")
            End If

            ' Passing stTransaction enlists the command in the caller's transaction; SqlClient
            ' refuses to run a command without it while the connection has a pending local
            ' transaction, and the transaction must belong to scConnection.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds and covers the server work for this one SELECT.
                scmCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached, so their names must match
                ' the placeholders built above; a SqlParameter still held by another command's
                ' collection cannot be added here.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    GetDataSetLike = New clsDsBatchDetails()
                    ' Fill opens a closed connection itself and closes it afterwards, but leaves
                    ' an already open one open. No matches still returns a dataset, just with no
                    ' rows, rather than Nothing.
                    sdaAdapter.Fill(GetDataSetLike, "BatchDetails")
                End Using
            End Using
        Catch ex As ThreadAbortException
            ' Caught ahead of the general handler so a thread abort surfaces as itself instead of
            ' being wrapped in ApplicationException.
            Throw
        Catch ex As Exception

            ' Build error string
            Throw New ApplicationException("clsDbBatchDetails.GetDataSet: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same filtering as GetDataSetLike, with string parameters matched by LIKE and others by =,
    ''' plus an ORDER BY clause. It also runs on the caller's connection and transaction and returns
    ''' a new clsDsBatchDetails.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchDetails
        Try
            ' Build SQL Select statement
            Dim strSQL As String
            Dim Param As SqlParameter

            Dim CommandStatments As New List(Of String)()
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                If TypeOf Param.Value Is String Then
                    CommandStatments.Add("[" & Param.ParameterName.Trim("@"c) & "] LIKE " & Param.ParameterName)
                Else
                    CommandStatments.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
                End If
            Next

            If CommandStatments.Count > 0 Then
                strSQL &= " WHERE " & Join(CommandStatments.ToArray(), " AND ")
            End If

            ' ORDER BY has to follow the WHERE clause, so it is appended only after the
            ' conditions. strOrderBy is not a parameter; the text CheckOrderBy returns becomes
            ' part of the statement itself.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    ' Assigning to the function name sets the return value; an exception before
                    ' this line means the caller gets the wrapped error rather than a dataset.
                    GetDataSetLikeSort = New clsDsBatchDetails()
                    sdaAdapter.Fill(GetDataSetLikeSort, "BatchDetails")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception

            ' Build error string
            Throw New ApplicationException("clsDbBatchDetails.GetDataSet: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fetches rows whose fldBatchDetailsID equals the given value, on the caller's connection and
    ''' transaction. The filter is fixed, so no name check is needed. It issues the same statement
    ''' as GetRecord(Long) and differs only in the error-message prefix.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchDetailsID As Long) As clsDsBatchDetails
        Try
            ' Build SQL Select statement
            Dim strSQL As String
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value, so a Long is sent as
                ' bigint.
                scmCommand.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    GetDataSet = New clsDsBatchDetails()
                    sdaAdapter.Fill(GetDataSet, "BatchDetails")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception

            ' Build error string
            Throw New ApplicationException("clsDbBatchDetails.GetDataSet: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same fixed single-ID query as GetDataSet, on the caller's connection and transaction. A call
    ''' with one Long argument binds to this overload, while SqlParameter arguments bind to the
    ''' ParamArray overload below.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchDetailsID As Long) As clsDsBatchDetails
        Try
            ' Build SQL Select statement
            Dim strSQL As String
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The placeholder in the statement and the name added here must stay identical, or
                ' execution fails with an undeclared variable error.
                scmCommand.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    GetRecord = New clsDsBatchDetails()
                    sdaAdapter.Fill(GetRecord, "BatchDetails")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception

            ' Build error string
            Throw New ApplicationException("clsDbBatchDetails.GetRecord: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Unlike the Like variants, every parameter compares with =, whatever its type. A string such
    ''' as "12%" therefore matches only that literal text, and no wildcard is applied.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchDetails
        Try
            ' Build SQL Select statement
            Dim strSQL As String
            Dim Param As SqlParameter

            Dim CommandStatments As New List(Of String)()
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' Same column-from-name rule as elsewhere: "@fldBatchID" becomes [fldBatchID] =
                ' @fldBatchID.
                CommandStatments.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
            Next

            If CommandStatments.Count > 0 Then
                ' No parameters means no WHERE, so this overload then returns the whole table, not
                ' one record.
                strSQL &= " WHERE " & Join(CommandStatments.ToArray(), " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    GetRecord = New clsDsBatchDetails()
                    sdaAdapter.Fill(GetRecord, "BatchDetails")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception

            ' Build error string
            Throw New ApplicationException("clsDbBatchDetails.GetRecord: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchDetails
        Try
            ' Build SQL Select statement
            Dim strSQL As String
            Dim Param As SqlParameter

            Dim CommandStatments As New List(Of String)()
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                If TypeOf Param.Value Is String Then
                    CommandStatments.Add("[" & Param.ParameterName.Trim("@"c) & "] LIKE " & Param.ParameterName)
                Else
                    CommandStatments.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
                End If
            Next

            If CommandStatments.Count > 0 Then
                strSQL &= " WHERE " & Join(CommandStatments.ToArray(), " AND ")
            End If

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scmCommand)

                    GetRecordLike = New clsDsBatchDetails()
                    sdaAdapter.Fill(GetRecordLike, "BatchDetails")
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception

            ' Build error string
            Throw New ApplicationException("clsDbBatchDetails.GetRecord: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Opens its own connection from Connection.PcsConnectionString, uses no transaction, and loads
    ''' every row into the caller's dataset. Fill adds rows to an existing "BatchDetails" table, or
    ''' merges on the primary key if that table defines one. Calling it twice on the same dataset
    ''' therefore does not discard rows already there.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            ' Build SQL Select statement
            Dim strSQL As String
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Opened explicitly before Fill, so the adapter leaves the connection's state
                ' alone, and it stays open until the Close below.
                scnConnection.Open()

                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "BatchDetails")
                    End Using
                End Using
                ' Disposal at End Using also closes the connection, so it is released even when
                ' Fill throws and this line is skipped.
                scnConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception

            ' Build error string
            Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row in the order chosen by strOrderBy, through its own connection with no
    ''' transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            ' Build SQL Select statement
            Dim strSQL As String
            ' CheckOrderBy runs while the string is built, before any connection opens, so its
            ' failures are wrapped with the Fill message without opening a connection.
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30

                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "BatchDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception

            ' Build error string
            Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters with = for every parameter, on its own connection with no transaction. The rows
    ''' found are added to the caller's dataset rather than returned.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Build SQL Select statement
            Dim strSQL As String
            Dim Param As SqlParameter

            Dim CommandStatments As New List(Of String)()
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' Every condition uses =, so string parameters need exact matches here, unlike
                ' FillLike.
                CommandStatments.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
            Next

            If CommandStatments.Count > 0 Then
                strSQL &= " WHERE " & Join(CommandStatments.ToArray(), " AND ")
            End If

            ' The statement is complete and the names are checked before the connection opens, so
            ' a bad parameter name never costs a connection.
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    ' The adapter runs only this SELECT, so the caller's parameters are attached
                    ' to this command.
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "BatchDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception

            ' Build error string
            Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter from the parameters, then ORDER BY, loaded into the caller's dataset through
    ''' its own connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Build SQL Select statement
            Dim strSQL As String
            Dim Param As SqlParameter

            Dim CommandStatments As New List(Of String)()
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                CommandStatments.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
            Next

            If CommandStatments.Count > 0 Then
                strSQL &= " WHERE " & Join(CommandStatments.ToArray(), " AND ")
            End If

            ' The WHERE clause must be complete before ORDER BY is appended; reversing these steps
            ' would produce invalid SQL.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "BatchDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception

            ' Build error string
            Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Like GetDataSetLike, but it opens its own connection with no transaction and adds the
    ''' matches to the caller's dataset. String parameters match with LIKE; all others match with =.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Build SQL Select statement
            Dim strSQL As String
            Dim Param As SqlParameter

            Dim CommandStatments As New List(Of String)()
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on SqlDbType, so a string
                ' wrapped in a parameter typed as a number still gets LIKE.
                If TypeOf Param.Value Is String Then
                    CommandStatments.Add("[" & Param.ParameterName.Trim("@"c) & "] LIKE " & Param.ParameterName)
                Else
                    CommandStatments.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
                End If
            Next

            If CommandStatments.Count > 0 Then
                ' With no parameters this loads the whole table, just as Fill(dsDataSet) does.
                strSQL &= " WHERE " & Join(CommandStatments.ToArray(), " AND ")
            End If

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "BatchDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception

            ' Build error string
            Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the LIKE/= filter with an ORDER BY, filling the caller's dataset through its own
    ''' connection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Build SQL Select statement
            Dim strSQL As String
            Dim Param As SqlParameter

            Dim CommandStatments As New List(Of String)()
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

            For Each Param In aspParams
                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                End If
                If TypeOf Param.Value Is String Then
                    CommandStatments.Add("[" & Param.ParameterName.Trim("@"c) & "] LIKE " & Param.ParameterName)
                Else
                    CommandStatments.Add("[" & Param.ParameterName.Trim("@"c) & "] = " & Param.ParameterName)
                End If
            Next

            If CommandStatments.Count > 0 Then
                strSQL &= " WHERE " & Join(CommandStatments.ToArray(), " AND ")
            End If

            ' The sort text goes through CheckOrderBy before being joined on, while the filter
            ' values stay as parameters.
            strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "BatchDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception

            ' Build error string
            Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows whose fldBatchDetailsID equals the given value into the caller's dataset,
    ''' through its own connection with no transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldBatchDetailsID As Long)
        Try
            ' Build SQL Select statement
            Dim strSQL As String
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    ' The value travels as a bigint parameter, so no number is ever placed in the
                    ' statement text.
                    scmCommand.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)

                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        sdaAdapter.Fill(dsDataSet, "BatchDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception

            ' Build error string
            Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters to one fldBatchDetailsID and then applies strOrderBy, so the order only matters when
    ''' several rows share that ID.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldBatchDetailsID As Long)
        Try
            ' Build SQL Select statement
            Dim strSQL As String
            ' Here the ORDER BY is joined in while the string is built, after the fixed WHERE
            ' clause, so CheckOrderBy runs before the connection opens.
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID ORDER BY " & CheckOrderBy(strOrderBy)

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)

                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' Rows are added to the existing "BatchDetails" table if there is one, as
                        ' with the other Fill overloads.
                        sdaAdapter.Fill(dsDataSet, "BatchDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception

            ' Build error string
            Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Sub
End Class
