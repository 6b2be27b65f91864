' Reads rows of the SQL Server Log table, always the same five columns, into new clsDtLog or
' clsDsLog objects or into a DataSet the caller passes in. The GetDataTable, GetDataSet and
' GetRecord methods run on a connection and transaction the caller supplies, so their reads join
' that transaction. The Fill methods instead open and close their own connection from
' Connection.PcsConnectionString. Filtering overloads turn each SqlParameter into a WHERE term
' named after the parameter and join the terms with AND; the Like variants use LIKE for string
' values, and the Sort variants append an ORDER BY built by OrderByTerm.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports System.ComponentModel.Design

Partial Friend NotInheritable Class clsDbLog

    ''' <summary>
    ''' Returns the Log rows that match every parameter, sorted by strOrderBy, as a new clsDtLog
    ''' read inside the caller's transaction. The connection must already be open, and stTransaction
    ''' must be the transaction pending on it, or Nothing when there is none. The method neither
    ''' opens nor closes the connection. Passing no parameters returns every row, sorted.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtLog

        Dim strSelect As String
        Dim lstrWhereTokens As New List(Of String)

        Try
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"

            ' Each parameter name, minus its '@', becomes the column name, so the name must match
            ' a Log column: @fldOperatorCode filters [fldOperatorCode]. The name is written into
            ' the SQL text, while the value stays a bound parameter.
            For Each sp In aspParams
                ' This check runs before any SQL is built. A name such as "fldLogID" stops the
                ' call here, and the general handler below then wraps this exception again with
                ' the method label.
                If Not sp.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' A String value selects LIKE, so wildcards in the value take effect:
                ' @fldLogDescription set to "%pump%" gives [fldLogDescription] LIKE
                ' @fldLogDescription and matches any description containing that word. Numbers,
                ' dates, Nothing and DBNull are not String, so they get an equality test instead.
                If TypeOf sp.Value Is String Then
                    lstrWhereTokens.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhereTokens.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            ' With two parameters the text ends "FROM [Log] WHERE [fldOperatorCode] LIKE
            ' @fldOperatorCode AND [fldLogTypeID] = @fldLogTypeID". With none, no WHERE is added
            ' and the whole table is read.
            If lstrWhereTokens.Count > 0 Then strSelect &= " WHERE " & Join(lstrWhereTokens.ToArray(), " AND ")
            ' strOrderBy is inserted verbatim, so it must be a valid ORDER BY list such as
            ' "[fldLogDateTime] DESC".
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Passing stTransaction enlists the command in the caller's transaction, so rows
            ' written earlier in that same transaction are visible to this read even before
            ' commit.
            Using scCommand = New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddRange attaches these same parameter objects to the command. ADO.NET rejects a
                ' SqlParameter that another SqlParameterCollection already holds, so each call
                ' needs its own parameter instances.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter = New SqlDataAdapter(scCommand)
                    ' A query that matches nothing still returns this new, empty table, not
                    ' Nothing. If Fill throws, the catch blocks rethrow, so the caller gets an
                    ' exception and no table.
                    GetDataTableLikeSort = New clsDtLog
                    sdaDataAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' The thread abort is rethrown unchanged, so the general handler below does not wrap
            ' it.
            Throw

        Catch ex As Exception
            ' The "clsDbLog.GetDataTable" prefix is also used by the other GetDataTable methods,
            ' so the text alone does not show which one failed. The inner exception carries the
            ' original SQL error.
            Throw New ApplicationException("clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the Log rows whose fldLogID equals lngfldLogID, as a new clsDtLog read through the
    ''' caller's open connection and transaction. No match gives an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLogID As Long) As clsDtLog

        Dim strSelect As String

        Try
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] WHERE [fldLogID] = @fldLogID"

            Using scCommand = New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET Long, so the ID is sent as a
                ' bigint parameter.
                scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using sdaDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtLog
                    sdaDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same ID lookup as GetDataTable with an ORDER BY added. The order matters only when more than
    ''' one row shares the ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLogID As Long) As clsDtLog

        Dim strSelect As String

        Try
            ' The ORDER BY goes after the WHERE clause, which is the order SQL requires.
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] WHERE [fldLogID] = @fldLogID ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand = New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using sdaDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtLog
                    sdaDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Reads every Log row, unfiltered and in no set order, into a new clsDsLog through the
    ''' caller's connection and transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsLog

        Dim strSelect As String

        Try
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"

            Using scCommand = New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsLog
                    ' The rows go into the DataSet table named "Log". If clsDsLog already has a
                    ' table of that name, the adapter fills it; otherwise the adapter creates one
                    ' from the result columns.
                    sdaDataAdapter.Fill(GetDataSet, "Log")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Whole-table read like the two-argument GetDataSet, ordered by OrderByTerm(strOrderBy).
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsLog

        Dim strSelect As String

        Try
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand = New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsLog
                    sdaDataAdapter.Fill(GetDataSetSort, "Log")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Each parameter becomes an equality term whatever its value type, so a string is matched
    ''' exactly. Called with only the connection and transaction, Visual Basic picks the
    ''' non-ParamArray GetDataSet above, which returns the same rows.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsLog
        Dim strSelect As String
        Dim lstrWhereTokens As New List(Of String)

        Try
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Unlike the Like variants, a value such as "AB%" is compared literally with =, so
                ' the % has no wildcard meaning.
                lstrWhereTokens.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            If lstrWhereTokens.Count > 0 Then strSelect &= " WHERE " & Join(lstrWhereTokens.ToArray(), " AND ")

            Using scCommand = New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Each bound parameter matches the placeholder of the same name written into the
                ' WHERE text, one per term.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsLog
                    sdaDataAdapter.Fill(GetDataSet, "Log")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Equality filter plus sort. The ORDER BY is appended after the optional WHERE, so the clauses
    ''' stay in valid order even when no parameters are given.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsLog
        Dim strSelect As String
        Dim lstrWhereTokens As New List(Of String)

        Try
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstrWhereTokens.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            If lstrWhereTokens.Count > 0 Then strSelect &= " WHERE " & Join(lstrWhereTokens.ToArray(), " AND ")
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand = New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsLog
                    sdaDataAdapter.Fill(GetDataSetSort, "Log")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the LIKE-aware filter into a new clsDsLog with no sort. String values get LIKE and
    ''' all other values get =, all joined in one AND chain.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsLog
        Dim strSelect As String
        Dim lstrWhereTokens As New List(Of String)

        Try
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Only the runtime type of Value decides the operator. A numeric ID passed as the
                ' string "42" is therefore tested with LIKE rather than =.
                If TypeOf sp.Value Is String Then
                    lstrWhereTokens.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhereTokens.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If lstrWhereTokens.Count > 0 Then strSelect &= " WHERE " & Join(lstrWhereTokens.ToArray(), " AND ")

            Using scCommand = New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataSetLike = New clsDsLog
                    sdaDataAdapter.Fill(GetDataSetLike, "Log")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE-aware filter of GetDataSetLike with the ORDER BY of GetDataSetSort. The
    ''' result is a new clsDsLog read inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsLog
        Dim strSelect As String
        Dim lstrWhereTokens As New List(Of String)

        Try
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    lstrWhereTokens.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhereTokens.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If

            Next

            If lstrWhereTokens.Count > 0 Then strSelect &= " WHERE " & Join(lstrWhereTokens.ToArray(), " AND ")
            ' The sort goes after the WHERE, so the finished text reads "FROM [Log] WHERE ...
            ' ORDER BY ...".
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand = New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataSetLikeSort = New clsDsLog
                    sdaDataAdapter.Fill(GetDataSetLikeSort, "Log")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' ID lookup into a new clsDsLog. The query and result are the same as GetRecord(Long); only
    ''' the error prefix differs.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLogID As Long) As clsDsLog

        Dim strSelect As String

        Try
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] WHERE [fldLogID] = @fldLogID"

            Using scCommand = New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using sdaDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsLog
                    sdaDataAdapter.Fill(GetDataSet, "Log")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the rows for one fldLogID in a new clsDsLog. With no match, the DataSet's Log table
    ''' exists but holds no rows.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLogID As Long) As clsDsLog

        Dim strSelect As String

        Try
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] WHERE [fldLogID] = @fldLogID"

            Using scCommand = New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using sdaDataAdapter = New SqlDataAdapter(scCommand)
                    GetRecord = New clsDsLog
                    sdaDataAdapter.Fill(GetRecord, "Log")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetRecord: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Equality-only filter. Nothing here limits the result to one row, so a filter on a column
    ''' that is not unique returns every match.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsLog
        Dim strSelect As String
        Dim lstrWhereTokens As New List(Of String)

        Try
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstrWhereTokens.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            If lstrWhereTokens.Count > 0 Then strSelect &= " WHERE " & Join(lstrWhereTokens.ToArray(), " AND ")

            Using scCommand = New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter = New SqlDataAdapter(scCommand)
                    GetRecord = New clsDsLog
                    sdaDataAdapter.Fill(GetRecord, "Log")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetRecord: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Same filtering as GetDataSetLike, but errors are reported under the GetRecord prefix.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsLog
        Dim strSelect As String
        Dim lstrWhereTokens As New List(Of String)

        Try
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    lstrWhereTokens.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhereTokens.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If lstrWhereTokens.Count > 0 Then strSelect &= " WHERE " & Join(lstrWhereTokens.ToArray(), " AND ")

            Using scCommand = New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter = New SqlDataAdapter(scCommand)
                    GetRecordLike = New clsDsLog
                    sdaDataAdapter.Fill(GetRecordLike, "Log")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetRecord: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Adds every Log row to the caller's DataSet table "Log" on a connection this method opens and
    ''' closes. No SqlTransaction the caller holds is used. Rows are added to what the table already
    ''' holds; if the table has a primary key, rows with a matching key are refreshed instead of
    ''' duplicated.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet)

        Dim strSelect As String
        Try
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            ' A new connection is made for each call, and the Using block disposes it even when
            ' Open or Fill throws.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand = New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaDataAdapter = New SqlDataAdapter(scCommand)
                        ' The connection is already open, so the adapter uses it as it is and
                        ' leaves closing it to this method.
                        sdaDataAdapter.Fill(dsDataSet, "Log")
                    End Using
                End Using
                ' Closes the connection explicitly; disposal at End Using would close it as well.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, the same as in the transaction-based methods.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Whole-table fill into dsDataSet on its own connection, with rows returned in the order
    ''' produced by OrderByTerm(strOrderBy).
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String)

        Dim strSelect As String
        Try
            ' strOrderBy is inserted verbatim. An empty value leaves the rows unsorted; an invalid
            ' value makes the query fail, and the error is wrapped below.
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] ORDER BY " & OrderByTerm(strOrderBy)
            ' Opens a fresh connection, independent of any connection or transaction the caller
            ' may have open.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand = New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaDataAdapter = New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "Log")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Equality-filtered fill into the caller's DataSet on its own connection. String values are
    ''' compared with =, not LIKE, and an empty parameter list reads the whole table.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSelect As String
        Dim lstrWhereTokens As New List(Of String)
        Try
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstrWhereTokens.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            If lstrWhereTokens.Count > 0 Then strSelect &= " WHERE " & Join(lstrWhereTokens.ToArray(), " AND ")

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand = New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The parameters are bound only after the WHERE text is complete, and the
                    ' names in both match one to one.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter = New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "Log")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Parameters declared without ByVal are still passed ByVal in Visual Basic. Combines the
    ''' equality filter with the sort, and runs on a new connection.
    ''' </summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSelect As String
        Dim lstrWhereTokens As New List(Of String)
        Try
            strSelect = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstrWhereTokens.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            If lstrWhereTokens.Count > 0 Then strSelect &= " WHERE " & Join(lstrWhereTokens.ToArray(), " AND ")
            ' The ORDER BY is added after the optional WHERE, so the clauses stay in valid order
            ' whether or not any parameters were given.
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand = New SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter = New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "Log")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' All four Fill methods share the "clsDbLog.Fill" prefix; the inner exception holds
            ' the original database error.
            Throw New ApplicationException("clsDbLog.Fill: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

End Class
