' Reads rows of the BatchProduct table into the typed data set, data table and data row classes,
' always selecting the same seven columns. Filtered methods turn each SqlParameter's name into a
' column condition and join them with AND. The parameter objects themselves go to the command, so
' values never enter the SQL text. The Like variants match string values with LIKE, and the Sort
' variants append an ORDER BY clause that CheckOrderBy vets first. Data set methods open and
' dispose their own connection from modGlobals.Connection.PcsConnectionString, while data table
' and data row methods run on a connection the caller supplies and never close or dispose it.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbBatchProduct
#Region "Retrieval Members"

    ''' <summary>
    ''' Returns the sort text unchanged if it is a comma-separated list of column names, each
    ''' optionally in square brackets and followed by ASC or DESC in any case; otherwise it throws.
    ''' For example "fldBatchID DESC, [fldProductCode]" passes, while Nothing, an empty or blank
    ''' string, or text containing a semicolon, quote or parenthesis fails. The check is needed
    ''' because the result is concatenated into the SQL text, where it cannot be a parameter. Column
    ''' existence is not checked; an unknown name fails later, when the query runs.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        'Only column names with an optional sort direction may be used for sorting.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
            ' Every caller invokes this inside its Try block, so this exception reaches their
            ' caller wrapped in a second ApplicationException, with this message kept as the
            ' InnerException.
            Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
        End If

        Return strOrderBy

    End Function

    ''' <summary>
    ''' Returns a new data set whose BatchProduct table holds the rows where every parameter's
    ''' column equals its value, ordered by strOrderBy. With no parameters there is no WHERE clause,
    ''' and all rows come back sorted.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsBatchProduct

        Try

            Dim lstrCriteria As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"
            Dim ispParam As SqlParameter

            'Verify the parameters.
            For Each ispParam In aspParams
                ' The column name is derived by stripping the '@', and the same name is used as
                ' the placeholder in the SQL text, so both depend on this prefix being present.
                If Not ispParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException(
          "Parameter name missing leading '@'. Parameter: " & ispParam.ParameterName
          )
                End If
                ' Builds one condition per parameter: "@fldBatchID" becomes "[fldBatchID] =
                ' @fldBatchID". Trim removes '@' from both ends, so the parameter name must equal
                ' a column name once its '@' is taken off.
                lstrCriteria.Add("[" & ispParam.ParameterName.Trim(New Char() {"@"c}) &
        "] = " & ispParam.ParameterName)
            Next

            If lstrCriteria.Count > 0 Then
                ' Conditions are joined with AND, so two parameters give "WHERE [fldBatchID] =
                ' @fldBatchID AND [fldProductCode] = @fldProductCode"; an empty list leaves the
                ' query unfiltered.
                strSql &= " WHERE " & _
          String.Join(" AND ", lstrCriteria.ToArray())
            End If

            ' ORDER BY must follow the WHERE clause, so it is appended last; an invalid sort
            ' throws here, before any connection is opened.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' This method owns the connection, and Using disposes it even though Return leaves
            ' from inside the block.
            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                    ' Timeout is in seconds; every command in this file uses the same value.
                    scCommand.CommandTimeout = 30

                    ' The caller's SqlParameter objects supply the values for the placeholders
                    ' built above; names and placeholders match because both come from
                    ' ParameterName.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)

                        Dim dsDataSet As New clsDsBatchProduct

                        ' Fill loads the rows into the typed data set's table named BatchProduct
                        ' rather than into a new table with a default name.
                        sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                        Return dsDataSet

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exc As System.Threading.ThreadAbortException
            ' A thread abort is passed on unwrapped so callers still see it as an abort.
            Throw
        Catch exc As System.Exception
            ' Wraps any other failure, including the parameter-name and sort checks above, with
            ' the table name and keeps the original as InnerException.
            Throw New System.ApplicationException(
        "clsDbBatchProduct.GetDataSet: Error retrieving data from table ""BatchProduct"": " &
         exc.Message, exc)
        End Try

    End Function

    Friend Overloads Shared Function GetDataSetLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsBatchProduct

        Try

            Dim lstrCriteria As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"
            Dim ispParam As SqlParameter

            'Verify the parameters.
            For Each ispParam In aspParams
                If Not ispParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException(
          "Parameter name missing leading '@'. Parameter: " & ispParam.ParameterName
          )
                End If
                ' The test is on the runtime type of Value, not on SqlDbType, so a number passed
                ' as a string still gets LIKE, and DBNull or numeric values get equality.
                If TypeOf ispParam.Value Is String Then
                    lstrCriteria.Add("[" & ispParam.ParameterName.Trim(New Char() {"@"c}) &
            "] LIKE " & ispParam.ParameterName)
                Else
                    lstrCriteria.Add("[" & ispParam.ParameterName.Trim(New Char() {"@"c}) &
            "] = " & ispParam.ParameterName)
                End If
            Next

            If lstrCriteria.Count > 0 Then
                strSql &= " WHERE " & _
          String.Join(" AND ", lstrCriteria.ToArray())
            End If

            ' Opened and disposed here; the caller has no part in the connection's lifetime.
            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)

                        Dim dsDataSet As New clsDsBatchProduct

                        ' The filled BatchProduct table is empty, not missing, when no row
                        ' matches.
                        sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                        Return dsDataSet

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New System.ApplicationException(
        "clsDbBatchProduct.GetDataSet: Error retrieving data from table ""BatchProduct"": " &
         exc.Message, exc)
        End Try

    End Function

    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsBatchProduct

        Try

            Dim lstrCriteria As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"
            Dim ispParam As SqlParameter

            'Verify the parameters.
            For Each ispParam In aspParams
                If Not ispParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException(
          "Parameter name missing leading '@'. Parameter: " & ispParam.ParameterName
          )
                End If
                If TypeOf ispParam.Value Is String Then
                    lstrCriteria.Add("[" & ispParam.ParameterName.Trim(New Char() {"@"c}) &
            "] LIKE " & ispParam.ParameterName)
                Else
                    lstrCriteria.Add("[" & ispParam.ParameterName.Trim(New Char() {"@"c}) &
            "] = " & ispParam.ParameterName)
                End If
            Next

            If lstrCriteria.Count > 0 Then
                strSql &= " WHERE " & _
          String.Join(" AND ", lstrCriteria.ToArray())
            End If

            ' The sort is checked after the parameter names, so a bad name is reported before a
            ' bad sort.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Parameter objects are passed through unchanged; the LIKE or = choice above
                    ' affects only the SQL text, not the values.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)

                        Dim dsDataSet As New clsDsBatchProduct

                        sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                        Return dsDataSet

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New System.ApplicationException(
        "clsDbBatchProduct.GetDataSet: Error retrieving data from table ""BatchProduct"": " &
         exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Loads the rows whose fldBatchProductID equals the given value into a new data set; if none
    ''' match, the BatchProduct table is empty rather than the result being Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal lngfldBatchProductID As Long) As clsDsBatchProduct

        Try
            Dim strSql As String = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct] WHERE [fldBatchProductID] = @fldBatchProductID"

            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the Long argument, which maps to
                    ' bigint.
                    scCommand.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                    Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)

                        Dim dsDataSet As New clsDsBatchProduct

                        sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                        Return dsDataSet

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New System.ApplicationException(
        "clsDbBatchProduct.GetDataSet: Error retrieving data from table ""BatchProduct"": " &
         exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Same key lookup as GetDataSet(Long) with a checked ORDER BY appended. CheckOrderBy runs
    ''' while the SQL string is built, inside Try, before the connection is opened.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String,
        ByVal lngfldBatchProductID As Long
        ) As clsDsBatchProduct

        Try

            Dim strSql As String = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct] WHERE [fldBatchProductID] = @fldBatchProductID" & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    ' The key is the only parameter, so no name checking is needed in this
                    ' overload.
                    scCommand.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                    Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)

                        Dim dsDataSet As New clsDsBatchProduct

                        sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                        Return dsDataSet

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New System.ApplicationException(
        "clsDbBatchProduct.GetDataSet: Error retrieving data from table ""BatchProduct"": " &
         exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet(Long) and returns the same kind of data set; only the
    ''' method name in the error message differs.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal lngfldBatchProductID As Long) As clsDsBatchProduct

        Try
            Dim strSql As String = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct] WHERE [fldBatchProductID] = @fldBatchProductID"

            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                    Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)

                        Dim dsDataSet As New clsDsBatchProduct

                        sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                        Return dsDataSet

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New System.ApplicationException(
        "clsDbBatchProduct.GetRecord: Error retrieving data from table ""BatchProduct"": " &
         exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Equality-filtered read matching the parameter form of GetDataSetSort without ordering;
    ''' despite the name, the result may hold any number of rows.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsBatchProduct

        Try

            Dim lstrCriteria As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"
            Dim spParam As SqlParameter

            'Verify the parameters.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException(
          "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName
          )
                End If
                ' Each condition is an exact match on the column named by the parameter.
                lstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
        "] = " & spParam.ParameterName)
            Next

            If lstrCriteria.Count > 0 Then
                strSql &= " WHERE " &
          String.Join(" AND ", lstrCriteria.ToArray())
            End If

            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Values reach the server only through these parameters, never through the SQL
                    ' string.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)

                        Dim dsDataSet As New clsDsBatchProduct

                        sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                        Return dsDataSet

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New System.ApplicationException(
        "clsDbBatchProduct.GetRecord: Error retrieving data from table ""BatchProduct"": " &
         exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Same as GetDataSetLike, but errors are reported under the GetRecord name; the result can
    ''' hold several rows when a pattern matches more than one.
    ''' </summary>
    Friend Overloads Shared Function GetRecordLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsBatchProduct

        Try

            Dim lstrCriteria As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"
            Dim spParam As SqlParameter

            'Verify the parameters.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException(
          "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName
          )
                End If
                ' String values become LIKE patterns, so a value without '%' or '_' behaves like
                ' an exact match.
                If TypeOf spParam.Value Is String Then
                    lstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
            "] LIKE " & spParam.ParameterName)
                Else
                    lstrCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) &
            "] = " & spParam.ParameterName)
                End If
            Next

            If lstrCriteria.Count > 0 Then
                strSql &= " WHERE " &
          String.Join(" AND ", lstrCriteria.ToArray())
            End If

            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)

                        Dim dsDataSet As New clsDsBatchProduct

                        sdaDataAdapter.Fill(dsDataSet, "BatchProduct")

                        Return dsDataSet

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New System.ApplicationException(
        "clsDbBatchProduct.GetRecord: Error retrieving data from table ""BatchProduct"": " &
         exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Reads the whole table on the caller's connection and returns its first row, or Nothing when
    ''' the table is empty. Without ORDER BY, the query does not fix which row comes first.
    ''' SqlDataAdapter.Fill opens a closed connection for the read and closes it again, and leaves
    ''' an already open one open.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDrBatchProduct

        ' Starts as Nothing so that an empty result returns Nothing instead of throwing.
        Dim drDataRow As clsDrBatchProduct = Nothing

        Try
            Dim strSql As String = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)

                    Using dtDataTable As New clsDtBatchProduct

                        sdaDataAdapter.Fill(dtDataTable)

                        ' The assignment relies on the typed table creating its rows as
                        ' clsDrBatchProduct; only the first row is handed back.
                        If dtDataTable.Rows.Count > 0 Then drDataRow = dtDataTable.Rows(0)

                    End Using

                End Using

            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New System.ApplicationException(
        "clsDbBatchProduct.GetDataRow: Error retrieving data from table ""BatchProduct"": " &
         exc.Message, exc)
        End Try

        ' Returned after the Try so that the Nothing default reaches the caller when no row was
        ' found.
        Return drDataRow

    End Function

    ''' <summary>
    ''' Returns the first row whose columns equal every parameter, or Nothing. The SQL is built as
    ''' in the data set variants, but it runs on the caller's connection.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrBatchProduct

        Dim drDataRow As clsDrBatchProduct = Nothing

        Try

            Dim lstrCriteria As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"
            Dim ispParam As SqlParameter
            'Verify the parameters.
            For Each ispParam In aspParams
                If Not ispParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException(
          "Parameter name missing leading '@'. Parameter: " & ispParam.ParameterName
          )
                End If
                ' Same condition building as the data set methods: "@fldBatchID" gives
                ' "[fldBatchID] = @fldBatchID".
                lstrCriteria.Add("[" & ispParam.ParameterName.Trim(New Char() {"@"c}) &
        "] = " & ispParam.ParameterName)
            Next

            If lstrCriteria.Count > 0 Then
                strSql &= " WHERE " & _
          String.Join(" AND ", lstrCriteria.ToArray())
            End If

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                ' The caller's parameter objects supply the values; with no parameters the whole
                ' table is read and its first row returned.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)

                    Using dtDataTable As New clsDtBatchProduct

                        sdaDataAdapter.Fill(dtDataTable)

                        ' When several rows match, only the first is kept, and the query does not
                        ' fix which one that is.
                        If dtDataTable.Rows.Count > 0 Then drDataRow = dtDataTable.Rows(0)

                    End Using

                End Using

            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New System.ApplicationException(
        "clsDbBatchProduct.GetDataRow: Error retrieving data from table ""BatchProduct"": " &
         exc.Message, exc)
        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Returns the first row where string parameters match by LIKE and all others by equality, or
    ''' Nothing. When a pattern matches several rows, the query does not fix which one comes first.
    ''' </summary>
    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDrBatchProduct

        Dim drDataRow As clsDrBatchProduct = Nothing

        Try

            Dim lstrCriteria As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"
            Dim ispParam As SqlParameter
            'Verify the parameters.
            For Each ispParam In aspParams
                If Not ispParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException(
          "Parameter name missing leading '@'. Parameter: " & ispParam.ParameterName
          )
                End If
                ' Same runtime-type test as GetDataSetLike decides between LIKE and =.
                If TypeOf ispParam.Value Is String Then
                    lstrCriteria.Add("[" & ispParam.ParameterName.Trim(New Char() {"@"c}) &
            "] LIKE " & ispParam.ParameterName)
                Else
                    lstrCriteria.Add("[" & ispParam.ParameterName.Trim(New Char() {"@"c}) &
            "] = " & ispParam.ParameterName)
                End If
            Next

            If lstrCriteria.Count > 0 Then
                strSql &= " WHERE " & _
          String.Join(" AND ", lstrCriteria.ToArray())
            End If

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)

                    Using dtDataTable As New clsDtBatchProduct

                        sdaDataAdapter.Fill(dtDataTable)

                        ' Nothing is returned when no row matches the patterns.
                        If dtDataTable.Rows.Count > 0 Then drDataRow = dtDataTable.Rows(0)

                    End Using

                End Using

            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New System.ApplicationException(
        "clsDbBatchProduct.GetDataRow: Error retrieving data from table ""BatchProduct"": " &
         exc.Message, exc)
        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Key lookup on the caller's connection; returns the row with that fldBatchProductID, or
    ''' Nothing when no row has it.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldBatchProductID As Long) As clsDrBatchProduct

        Dim drDataRow As clsDrBatchProduct = Nothing

        Try
            Dim strSql As String = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct] WHERE [fldBatchProductID] = @fldBatchProductID"

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                ' The bigint parameter name matches the placeholder in the fixed SQL string.
                scCommand.Parameters.AddWithValue("@fldBatchProductID", lngfldBatchProductID)

                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)

                    Using dtDataTable As New clsDtBatchProduct

                        sdaDataAdapter.Fill(dtDataTable)

                        ' An empty table leaves drDataRow as Nothing.
                        If dtDataTable.Rows.Count > 0 Then drDataRow = dtDataTable.Rows(0)

                    End Using

                End Using

            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New System.ApplicationException(
        "clsDbBatchProduct.GetDataRow: Error retrieving data from table ""BatchProduct"": " &
         exc.Message, exc)
        End Try

        Return drDataRow

    End Function

    ''' <summary>
    ''' Returns a new typed table holding every row of BatchProduct, in no fixed order, read on the
    ''' caller's connection. Unlike the row methods, the table is not disposed here, because the
    ''' caller receives it.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDtBatchProduct
        Try

            Dim strSql As String = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)

                    ' Declared without Using because it is returned to the caller, who owns it
                    ' afterwards.
                    Dim dtDataTable As New clsDtBatchProduct

                    sdaDataAdapter.Fill(dtDataTable)

                    Return dtDataTable

                End Using

            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New System.ApplicationException(
        "clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " &
         exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Reads the whole table sorted by the checked strOrderBy; here the sort text comes before the
    ''' connection in the argument list.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDtBatchProduct
        Try

            ' An invalid sort throws while the string is built, before the command is created, and
            ' is wrapped by the Catch below.
            Dim strSql As String = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]" & " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)

                    Dim dtDataTable As New clsDtBatchProduct

                    ' Rows arrive in the server's ORDER BY sequence, which Fill keeps.
                    sdaDataAdapter.Fill(dtDataTable)

                    Return dtDataTable

                End Using

            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New System.ApplicationException(
        "clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " &
         exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Equality-filtered table read on the caller's connection; with no parameters it returns the
    ''' whole table, as GetDataTable(connection) does.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtBatchProduct
        Try

            Dim lstrCriteria As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [fldBatchProductID], [fldBatchID], [fldProductCode], [fldBatchProductQuantity], [fldBatchProductWeight], [fldBatchProductBatchNo], [fldBatchProductUsedBy] FROM [BatchProduct]"
            Dim ispParam As SqlParameter
            'Verify the parameters.
            For Each ispParam In aspParams
                If Not ispParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException(
          "Parameter name missing leading '@'. Parameter: " & ispParam.ParameterName
          )
                End If
                ' Each parameter adds one exact-match condition, joined with AND below.
                lstrCriteria.Add("[" & ispParam.ParameterName.Trim(New Char() {"@"c}) &
        "] = " & ispParam.ParameterName)
            Next

            If lstrCriteria.Count > 0 Then
                strSql &= " WHERE " & _
          String.Join(" AND ", lstrCriteria.ToArray())
            End If

            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                ' Parameter objects supply the values for the placeholders built from their own
                ' names.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)

                    Dim dtDataTable As New clsDtBatchProduct

                    sdaDataAdapter.Fill(dtDataTable)

                    Return dtDataTable

                End Using

            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            ' Failures from the name checks and from the query are both reported under the
            ' GetDataTable name, with the original as InnerException.
            Throw New System.ApplicationException(
        "clsDbBatchProduct.GetDataTable: Error retrieving data from table ""BatchProduct"": " &
         exc.Message, exc)
        End Try

    End Function

#End Region

End Class
