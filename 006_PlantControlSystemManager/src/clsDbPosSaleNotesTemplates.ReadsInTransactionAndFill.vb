' Reads rows of the PosSaleNotesTemplates table, always the SaleNotesTemplateID and
' SaleNotesTemplateText columns, into a new typed data table or data set, or into a data set the
' caller supplies. The GetDataTable, GetDataSet and GetRecord families run on the caller's
' connection and transaction, while the Fill subs open and close their own connection from
' modGlobals.Connection.PcsConnectionString. Filtered variants turn each SqlParameter's name into
' a column condition and join the conditions with AND. Like variants use LIKE for String values,
' and Sort variants append an ORDER BY built by OrderByTerm. Every failure except a thread abort
' is rethrown as an ApplicationException naming the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosSaleNotesTemplates

    ' RACKER START MARKER: GETDATATABLE GETPRIMARYKEY
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosSaleNotesTemplates
        ' Builds the SELECT from the parameters, adds the ORDER BY and fills a new
        ' clsDtPosSaleNotesTemplates through a SqlDataAdapter. It uses the caller's connection and
        ' transaction and leaves both as it found them.
        Try

            Dim strSelect As String
            Dim aryWhereClauses As New List(Of String)
            Dim spParam As SqlParameter

            strSelect = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText]" _
                & " FROM [PosSaleNotesTemplates]"

            ' Add where clauses and parameters
            For Each spParam In aspParams
                ' The leading '@' is required because the same name serves as the SQL placeholder
                ' and, once stripped, as the column name. The check runs before any command
                ' exists, so a bad name fails without touching the database. This exception is
                ' thrown inside the Try, so the outer Catch wraps it a second time with the table
                ' message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a value that is a String gets LIKE, so wildcards such as '%' in it take
                ' effect; Integer values, and a DBNull value, fall to '='. Example:
                ' @SaleNotesTemplateText set to "%box%" gives "[SaleNotesTemplateText] LIKE
                ' @SaleNotesTemplateText".
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, and the result goes between
                    ' brackets as a column name. A name that is not a column of the table is only
                    ' rejected by the server when the query runs, and that error is wrapped by the
                    ' Catch below.
                    aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the WHERE is left off and every row is returned. Example with
            ' @SaleNotesTemplateID = 5 and the text above: " WHERE [SaleNotesTemplateID] =
            ' @SaleNotesTemplateID AND [SaleNotesTemplateText] LIKE @SaleNotesTemplateText".
            If aryWhereClauses.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
            End If

            ' strOrderBy is placed into the SQL text unchanged and must be a valid ORDER BY list,
            ' for example "[SaleNotesTemplateText] DESC". An empty string leaves the rows
            ' unsorted.
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' When the connection has a pending transaction, SqlCommand requires its Transaction
            ' to be that same transaction, which is why stTransaction is passed through. Nothing
            ' is accepted when no transaction is pending.
            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                ' The timeout is in seconds; a query running longer raises an exception that the
                ' Catch below wraps. The parameters added next are the caller's own objects, and a
                ' SqlParameter can belong to only one command's collection, so callers need new
                ' ones for each call.
                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Fill opens the connection itself only if it is closed, and closes it again
                ' afterwards. A connection carrying a transaction is already open and stays open.
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' The function name doubles as the result variable, so this new table is what
                    ' the function returns. Fill adds each fetched row to it and leaves it empty
                    ' when nothing matches.
                    GetDataTableLikeSort = New clsDtPosSaleNotesTemplates
                    sdaDataAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not hidden inside the
            ' ApplicationException below.
            Throw
        Catch exError As Exception
            ' The original exception is kept as InnerException and its message is appended, so
            ' callers see both the table and the database error.
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataTable: Error retrieving data from " _
            & "table ""PosSaleNotesTemplates"": " & exError.Message, exError)
        End Try
    End Function

    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSaleNotesTemplateID As Integer) As clsDtPosSaleNotesTemplates
        ' Fetches the rows whose SaleNotesTemplateID equals intSaleNotesTemplateID into a new
        ' clsDtPosSaleNotesTemplates. The value is sent as a parameter rather than pasted into the
        ' SQL text. When no row matches, the table comes back empty rather than raising an error.
        Try

            Dim strSelect As String

            strSelect = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText]" _
                & " FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetDataTable = New clsDtPosSaleNotesTemplates
                    sdaDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataTable: Error retrieving data from " _
            & "table ""PosSaleNotesTemplates"": " & exError.Message, exError)
        End Try
    End Function

    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSaleNotesTemplateID As Integer) As clsDtPosSaleNotesTemplates
        ' Same ID lookup as GetDataTable above, with ORDER BY from OrderByTerm appended after the
        ' WHERE so the clauses stay in the order SQL requires.
        Try

            Dim strSelect As String

            strSelect = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText]" _
                & " FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID" _
                & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetDataTableSort = New clsDtPosSaleNotesTemplates
                    sdaDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataTable: Error retrieving data from " _
            & "table ""PosSaleNotesTemplates"": " & exError.Message, exError)
        End Try
    End Function
    ' RACKER END MARKER: GETDATATABLE GETPRIMARYKEY

    ' RACKER START MARKER: GETDATASET GETRECORD
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPosSaleNotesTemplates
        ' Returns every row of the table as a new clsDsPosSaleNotesTemplates, with no WHERE and no
        ' ORDER BY, so the row order is whatever the server returns.
        Try

            Dim strSelect As String

            strSelect = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText]" _
                & " FROM [PosSaleNotesTemplates]"

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetDataSet = New clsDsPosSaleNotesTemplates
                    ' Naming the source table makes the adapter put the rows into the data set's
                    ' table called PosSaleNotesTemplates, creating that table if the data set does
                    ' not yet have one.
                    sdaDataAdapter.Fill(GetDataSet, "PosSaleNotesTemplates")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from " _
            & "table ""PosSaleNotesTemplates"": " & exError.Message, exError)
        End Try
    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPosSaleNotesTemplates
        ' Whole-table read like GetDataSet above, with ORDER BY from OrderByTerm. The order only
        ' decides the sequence in which rows are added to the data set's table.
        Try

            Dim strSelect As String

            strSelect = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText]" _
                & " FROM [PosSaleNotesTemplates]" _
                & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetDataSetSort = New clsDsPosSaleNotesTemplates
                    sdaDataAdapter.Fill(GetDataSetSort, "PosSaleNotesTemplates")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from " _
            & "table ""PosSaleNotesTemplates"": " & exError.Message, exError)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSaleNotesTemplates
        ' Exact-match filter: every parameter, String or not, becomes "[Column] = @Column". A '%'
        ' in a String value is therefore compared literally rather than treated as a wildcard. An
        ' empty ParamArray returns the whole table, as the unfiltered overload does.
        Try

            Dim strSelect As String
            Dim aryWhereClauses As New List(Of String)
            Dim spParam As SqlParameter

            strSelect = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText]" _
                & " FROM [PosSaleNotesTemplates]"

            ' Add where clauses and parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If aryWhereClauses.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetDataSet = New clsDsPosSaleNotesTemplates
                    sdaDataAdapter.Fill(GetDataSet, "PosSaleNotesTemplates")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from " _
            & "table ""PosSaleNotesTemplates"": " & exError.Message, exError)
        End Try
    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSaleNotesTemplates
        ' Combines the exact-match filter of the GetDataSet overload above with an ORDER BY. The
        ' ORDER BY is appended only after the WHERE is complete, so it always ends the text.
        Try

            Dim strSelect As String
            Dim aryWhereClauses As New List(Of String)
            Dim spParam As SqlParameter

            strSelect = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText]" _
                & " FROM [PosSaleNotesTemplates]"

            ' Add where clauses and parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If aryWhereClauses.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
            End If

            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetDataSetSort = New clsDsPosSaleNotesTemplates
                    sdaDataAdapter.Fill(GetDataSetSort, "PosSaleNotesTemplates")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from " _
            & "table ""PosSaleNotesTemplates"": " & exError.Message, exError)
        End Try
    End Function

    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSaleNotesTemplates
        ' Pattern filter into a data set: String-valued parameters use LIKE and others use '=', as
        ' in GetDataTableLikeSort, but no ORDER BY is added.
        Try

            Dim strSelect As String
            Dim aryWhereClauses As New List(Of String)
            Dim spParam As SqlParameter

            strSelect = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText]" _
                & " FROM [PosSaleNotesTemplates]"

            ' Add where clauses and parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhereClauses.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetDataSetLike = New clsDsPosSaleNotesTemplates
                    sdaDataAdapter.Fill(GetDataSetLike, "PosSaleNotesTemplates")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from " _
            & "table ""PosSaleNotesTemplates"": " & exError.Message, exError)
        End Try
    End Function

    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSaleNotesTemplates
        ' GetDataSetLike plus an ORDER BY from OrderByTerm. It returns the same typed data set
        ' type, so callers choose between the two only by whether they need a row order.
        Try

            Dim strSelect As String
            Dim aryWhereClauses As New List(Of String)
            Dim spParam As SqlParameter

            strSelect = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText]" _
                & " FROM [PosSaleNotesTemplates]"

            ' Add where clauses and parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhereClauses.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
            End If

            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetDataSetLikeSort = New clsDsPosSaleNotesTemplates
                    sdaDataAdapter.Fill(GetDataSetLikeSort, "PosSaleNotesTemplates")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from " _
            & "table ""PosSaleNotesTemplates"": " & exError.Message, exError)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSaleNotesTemplateID As Integer) As clsDsPosSaleNotesTemplates
        ' Same query and parameter as GetRecord below, returning the matching rows in a new data
        ' set. Zero matches give an empty PosSaleNotesTemplates table, not an error.
        Try

            Dim strSelect As String

            strSelect = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText]" _
                & " FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetDataSet = New clsDsPosSaleNotesTemplates
                    sdaDataAdapter.Fill(GetDataSet, "PosSaleNotesTemplates")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from " _
            & "table ""PosSaleNotesTemplates"": " & exError.Message, exError)
        End Try
    End Function

    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSaleNotesTemplateID As Integer) As clsDsPosSaleNotesTemplates
        ' Runs the identical ID lookup to the GetDataSet overload that takes an ID. Only the
        ' function name and the method named in the error message differ.
        Try

            Dim strSelect As String

            strSelect = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText]" _
                & " FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetRecord = New clsDsPosSaleNotesTemplates
                    sdaDataAdapter.Fill(GetRecord, "PosSaleNotesTemplates")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetRecord: Error retrieving data from " _
            & "table ""PosSaleNotesTemplates"": " & exError.Message, exError)
        End Try
    End Function

    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSaleNotesTemplates
        ' Exact-match counterpart of GetDataSet with parameters. It returns every row that meets
        ' the conditions, so callers should not assume a single row unless their parameters pin
        ' one down.
        Try

            Dim strSelect As String
            Dim aryWhereClauses As New List(Of String)
            Dim spParam As SqlParameter

            strSelect = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText]" _
                & " FROM [PosSaleNotesTemplates]"

            ' Add where clauses and parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If aryWhereClauses.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetRecord = New clsDsPosSaleNotesTemplates
                    sdaDataAdapter.Fill(GetRecord, "PosSaleNotesTemplates")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetRecord: Error retrieving data from " _
            & "table ""PosSaleNotesTemplates"": " & exError.Message, exError)
        End Try
    End Function

    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSaleNotesTemplates
        ' Pattern-match record lookup: String parameters use LIKE, so a value of "%" can return
        ' many rows. Non-String values, such as an Integer ID, use '='.
        Try

            Dim strSelect As String
            Dim aryWhereClauses As New List(Of String)
            Dim spParam As SqlParameter

            strSelect = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText]" _
                & " FROM [PosSaleNotesTemplates]"

            ' Add where clauses and parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aryWhereClauses.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    GetRecordLike = New clsDsPosSaleNotesTemplates
                    sdaDataAdapter.Fill(GetRecordLike, "PosSaleNotesTemplates")
                End Using
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetRecord: Error retrieving data from " _
            & "table ""PosSaleNotesTemplates"": " & exError.Message, exError)
        End Try
    End Function
    ' RACKER END MARKER: GETDATASET GETRECORD

    ' RACKER START MARKER: FILL
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet)
        ' Fills the caller's data set from a connection this sub opens itself, so it runs outside
        ' any transaction the other methods are given. No parameters are taken, so every row of
        ' the table is read.
        Try

            Dim strSelect As String

            strSelect = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText]" _
                & " FROM [PosSaleNotesTemplates]"

            ' The Using block closes and disposes the connection even when Open or Fill throws;
            ' the explicit Close below runs only on success.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)

                    scCommand.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Rows are added to the data set's PosSaleNotesTemplates table, and rows
                        ' already there stay. If that table has a primary key, fetched rows with a
                        ' matching key overwrite the existing ones instead of being duplicated.
                        sdaDataAdapter.Fill(dsDataSet, "PosSaleNotesTemplates")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from " _
            & "table ""PosSaleNotesTemplates"": " & exError.Message, exError)
        End Try
    End Sub

    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String)
        ' Whole-table Fill with ORDER BY from OrderByTerm, on its own connection. The order
        ' applies only to the rows appended by this call, which come after any rows the table
        ' already held.
        Try

            Dim strSelect As String

            strSelect = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText]" _
                & " FROM [PosSaleNotesTemplates]" _
                & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)

                    scCommand.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        sdaDataAdapter.Fill(dsDataSet, "PosSaleNotesTemplates")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from " _
            & "table ""PosSaleNotesTemplates"": " & exError.Message, exError)
        End Try
    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Exact-match filtered Fill on its own connection. The WHERE is built from the parameter
        ' names as in the GetDataSet overload with parameters, and this happens before the
        ' connection is opened, so a missing '@' throws without contacting the server.
        Try

            Dim strSelect As String
            Dim aryWhereClauses As New List(Of String)
            Dim spParam As SqlParameter

            strSelect = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText]" _
                & " FROM [PosSaleNotesTemplates]"

            ' Add where clauses and parameters
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aryWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If aryWhereClauses.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhereClauses.ToArray, " AND ")
            End If

            ' The connection string is read from modGlobals each time this runs, so each call
            ' opens a separate connection.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Add parameters
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        sdaDataAdapter.Fill(dsDataSet, "PosSaleNotesTemplates")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.Fill: Error retrieving data from " _
            & "table ""PosSaleNotesTemplates"": " & exError.Message, exError)
        End Try
    End Sub

    ' RACKER END MARKER: FILL

End Class
