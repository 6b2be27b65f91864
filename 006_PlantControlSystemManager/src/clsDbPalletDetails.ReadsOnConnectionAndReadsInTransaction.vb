' Reads rows of the PalletDetails table into the typed clsDsPalletDetails, clsDtPalletDetails and
' clsDrPalletDetails objects, either on a bare connection or inside a caller's SqlTransaction.
' Each reader starts from the same four-column SELECT. It may append a WHERE clause built from
' caller SqlParameters whose names, minus the '@', must appear in astrPalletDetailsColumns, and
' may append an ORDER BY string checked by CheckedPalletDetailsOrderBy. Filter values reach the
' server only as parameters, while column names and sort terms are spliced into the text after
' those checks. Row readers return the first fetched row or Nothing, table and dataset readers
' return every match, and any failure other than a thread abort comes back as an
' ApplicationException wrapping the cause.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPalletDetails

    ''' <summary>
    ''' Fills a new dataset with the rows that match every parameter, combined with AND; String
    ''' values match with LIKE and other values with equality. With no parameters the whole table is
    ''' returned. The command carries no transaction, so if one is open on scConnection, SqlClient
    ''' refuses to run it and the overloads that take a SqlTransaction are needed instead.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsPalletDetails
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listFilters As New List(Of String)

            ' The column list is repeated verbatim in every reader and in
            ' astrPalletDetailsColumns; a column added here must also be added there before it can
            ' be filtered or sorted on.
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            For Each spParam In aspParams
                ' Validation works on the name without its first character, so "@@fldPalletID"
                ' fails the column check and only a single leading '@' gets through; the same
                ' string then serves as both placeholder and, trimmed, as column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsPalletDetailsColumn(spParam.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""PalletDetails"". Parameter: " & spParam.ParameterName)
                End If
                ' The value's runtime type picks the operator. For example, @fldTransactionID with
                ' the String value "12%" yields [fldTransactionID] LIKE @fldTransactionID, while
                ' @fldPalletID with the Long value 5 yields [fldPalletID] = @fldPalletID.
                If TypeOf spParam.Value Is String Then
                    listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Filters are joined only when present and in the order passed. For example, the two
            ' parameters above give WHERE [fldTransactionID] LIKE @fldTransactionID AND
            ' [fldPalletID] = @fldPalletID.
            If listFilters.Count > 0 Then
                strSQL += " WHERE " & Join(listFilters.ToArray(), " AND ")
            End If
            Using scmdSQLSelect As New SqlCommand(strSQL, scConnection) 'command
                ' The timeout is 30 seconds; a timeout surfaces as a SqlException, which the
                ' general handler below wraps.
                scmdSQLSelect.CommandTimeout = 30
                ' The caller's parameter objects themselves are attached, so their names match the
                ' placeholders built above, and each SqlParameter can belong to only one command's
                ' collection at a time.
                scmdSQLSelect.Parameters.AddRange(aspParams)
                Using sdaSQLAdapter As New SqlDataAdapter(scmdSQLSelect) 'adapter
                    GetRecordLike = New clsDsPalletDetails
                    ' Fill opens scConnection if it is closed and closes it afterwards, and it
                    ' leaves an already open connection open. The rows go into the dataset table
                    ' named PalletDetails.
                    sdaSQLAdapter.Fill(GetRecordLike, "PalletDetails")  'datasource, datatable
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            ' This handler sits ahead of the general one so that a thread abort passes through
            ' unwrapped instead of becoming an ApplicationException.
            Throw
        Catch exc As Exception
            ' Every other failure is wrapped with the original kept as InnerException, including
            ' the ApplicationExceptions thrown by the parameter checks above.
            Throw New ApplicationException("clsDbPalletDetails.GetRecord: Error retrieving data from table ""PalletDetails"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Returns one row from the unfiltered table, or Nothing when the table is empty. With no ORDER
    ''' BY, the row picked is whichever the server returns first, so it need not be the same row
    ''' across calls.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrPalletDetails

        ' This stays Nothing unless a row is fetched, and it is returned after the Try so that the
        ' empty case falls through to Nothing.
        Dim drPalletDetails As clsDrPalletDetails = Nothing
        Try
            Dim strSQL As String


            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            Using scmdSQLSelect As New SqlCommand(strSQL, scConnection, stTransaction) 'command
                scmdSQLSelect.CommandTimeout = 30
                Using sdaSQLAdapter As New SqlDataAdapter(scmdSQLSelect) 'adapter
                    Using dtPalletDetails As New clsDtPalletDetails
                        sdaSQLAdapter.Fill(dtPalletDetails)  'datasource, datatable
                        If dtPalletDetails.Rows.Count > 0 Then
                            ' The DirectCast relies on clsDtPalletDetails creating its rows as
                            ' clsDrPalletDetails. The table is disposed at End Using, but the
                            ' returned row keeps its Table reference and its values remain
                            ' readable.
                            drPalletDetails = DirectCast(dtPalletDetails.Rows(0), clsDrPalletDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataRow: Error retrieving data from table ""PalletDetails"": " & exc.Message, exc)
        End Try
        Return drPalletDetails

    End Function

    ''' <summary>
    ''' Same as the unfiltered GetDataRow, but restricted to rows equal to every parameter, joined
    ''' with AND; unlike the Like readers, String values are compared with = as well. Only the first
    ''' fetched row is returned, so a filter that matches several rows gives one of them.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrPalletDetails

        Dim drPalletDetails As clsDrPalletDetails = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listFilters As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' Each name is checked for the '@' prefix and against the column whitelist before it
            ' is spliced into the WHERE text; a failure throws here and is rewrapped by the
            ' general handler.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsPalletDetailsColumn(spParam.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""PalletDetails"". Parameter: " & spParam.ParameterName)
                End If
                listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If listFilters.Count > 0 Then
                strSQL += " WHERE " & Join(listFilters.ToArray(), " AND ")
            End If
            Using scmdSQLSelect As New SqlCommand(strSQL, scConnection, stTransaction) 'command
                scmdSQLSelect.CommandTimeout = 30
                scmdSQLSelect.Parameters.AddRange(aspParams)
                Using sdaSQLAdapter As New SqlDataAdapter(scmdSQLSelect) 'adapter
                    Using dtPalletDetails As New clsDtPalletDetails
                        sdaSQLAdapter.Fill(dtPalletDetails)  'datasource, datatable
                        If dtPalletDetails.Rows.Count > 0 Then
                            drPalletDetails = DirectCast(dtPalletDetails.Rows(0), clsDrPalletDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataRow: Error retrieving data from table ""PalletDetails"": " & exc.Message, exc)
        End Try
        Return drPalletDetails

    End Function

    ''' <summary>
    ''' Works like GetDataRow with parameters, except that String values are matched with LIKE. For
    ''' example, a String value of "1%" selects rows whose column starts with 1, and the first of
    ''' those is returned.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrPalletDetails

        Dim drPalletDetails As clsDrPalletDetails = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listFilters As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsPalletDetailsColumn(spParam.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""PalletDetails"". Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If listFilters.Count > 0 Then
                strSQL += " WHERE " & Join(listFilters.ToArray(), " AND ")
            End If
            Using scmdSQLSelect As New SqlCommand(strSQL, scConnection, stTransaction) 'command
                scmdSQLSelect.CommandTimeout = 30
                scmdSQLSelect.Parameters.AddRange(aspParams)
                Using sdaSQLAdapter As New SqlDataAdapter(scmdSQLSelect) 'adapter
                    Using dtPalletDetails As New clsDtPalletDetails
                        sdaSQLAdapter.Fill(dtPalletDetails)  'datasource, datatable
                        If dtPalletDetails.Rows.Count > 0 Then
                            drPalletDetails = DirectCast(dtPalletDetails.Rows(0), clsDrPalletDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataRow: Error retrieving data from table ""PalletDetails"": " & exc.Message, exc)
        End Try
        Return drPalletDetails

    End Function

    ''' <summary>
    ''' Looks up the row for one fldPalletID and fldTransactionID pair, where both conditions must
    ''' hold. Returns Nothing when the pair is absent, and the first fetched row if more than one
    ''' matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long) As clsDrPalletDetails

        Dim drPalletDetails As clsDrPalletDetails = Nothing
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]" _
            & " WHERE [fldPalletID] = @fldPalletID" _
            & " AND [fldTransactionID] = @fldTransactionID"

            Using scmdSQLSelect As New SqlCommand(strSQL, scConnection, stTransaction) 'command
                scmdSQLSelect.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the Long arguments, so both keys are
                ' sent as bigint values.
                scmdSQLSelect.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                scmdSQLSelect.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                Using sdaSQLAdapter As New SqlDataAdapter(scmdSQLSelect) 'adapter
                    Using dtPalletDetails As New clsDtPalletDetails
                        sdaSQLAdapter.Fill(dtPalletDetails)  'datasource, datatable
                        If dtPalletDetails.Rows.Count > 0 Then
                            drPalletDetails = DirectCast(dtPalletDetails.Rows(0), clsDrPalletDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataRow: Error retrieving data from table ""PalletDetails"": " & exc.Message, exc)
        End Try
        Return drPalletDetails

    End Function

    ''' <summary>
    ''' Returns every row of the table in server order. On success the result is a new table, which
    ''' is empty rather than Nothing when there are no rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtPalletDetails
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            Using scmdSQLSelect As New SqlCommand(strSQL, scConnection, stTransaction) 'command
                scmdSQLSelect.CommandTimeout = 30
                Using sdaSQLAdapter As New SqlDataAdapter(scmdSQLSelect) 'adapter
                    ' The function-name variable holds the result; if Fill throws, the exception
                    ' leaves through the handler, so no partly filled table is returned.
                    GetDataTable = New clsDtPalletDetails
                    sdaSQLAdapter.Fill(GetDataTable)  'datasource, datatable
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows sorted by strOrderBy, which must pass CheckedPalletDetailsOrderBy; Nothing
    ''' or an empty string is rejected there and surfaces wrapped.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtPalletDetails
        Try
            Dim strSQL As String

            ' Once validated, the sort text is spliced in unchanged, so the caller's spelling,
            ' brackets and ASC/DESC reach the server as given. For example, "[fldPalletID] DESC,
            ' fldTransactionID" gives ORDER BY [fldPalletID] DESC, fldTransactionID.
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails] ORDER BY " & CheckedPalletDetailsOrderBy(strOrderBy)

            Using scmdSQLSelect As New SqlCommand(strSQL, scConnection, stTransaction) 'command
                scmdSQLSelect.CommandTimeout = 30
                Using sdaSQLAdapter As New SqlDataAdapter(scmdSQLSelect) 'adapter
                    GetDataTableSort = New clsDtPalletDetails
                    sdaSQLAdapter.Fill(GetDataTableSort)  'datasource, datatable
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows equal to every parameter, joined with AND; String values use = here, not
    ''' LIKE. With no parameters the full table is returned.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletDetails
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listFilters As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsPalletDetailsColumn(spParam.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""PalletDetails"". Parameter: " & spParam.ParameterName)
                End If
                listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If listFilters.Count > 0 Then
                strSQL += " WHERE " & Join(listFilters.ToArray(), " AND ")
            End If
            Using scmdSQLSelect As New SqlCommand(strSQL, scConnection, stTransaction) 'command
                scmdSQLSelect.CommandTimeout = 30
                scmdSQLSelect.Parameters.AddRange(aspParams)
                Using sdaSQLAdapter As New SqlDataAdapter(scmdSQLSelect) 'adapter
                    GetDataTable = New clsDtPalletDetails
                    sdaSQLAdapter.Fill(GetDataTable)  'datasource, datatable
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter of the parameterised GetDataTable with the checked sort of
    ''' GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletDetails
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listFilters As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsPalletDetailsColumn(spParam.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""PalletDetails"". Parameter: " & spParam.ParameterName)
                End If
                listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If listFilters.Count > 0 Then
                strSQL += " WHERE " & Join(listFilters.ToArray(), " AND ")
            End If

            ' ORDER BY must follow WHERE, so it is appended only after the filters; the sort
            ' string is validated even when no filters were given.
            strSQL += " ORDER BY " & CheckedPalletDetailsOrderBy(strOrderBy)
            Using scmdSQLSelect As New SqlCommand(strSQL, scConnection, stTransaction) 'command
                scmdSQLSelect.CommandTimeout = 30
                scmdSQLSelect.Parameters.AddRange(aspParams)
                Using sdaSQLAdapter As New SqlDataAdapter(scmdSQLSelect) 'adapter
                    GetDataTableSort = New clsDtPalletDetails
                    sdaSQLAdapter.Fill(GetDataTableSort)  'datasource, datatable
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows matching every parameter, in server order, with String values matched by
    ''' LIKE and other values by equality.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletDetails
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listFilters As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsPalletDetailsColumn(spParam.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""PalletDetails"". Parameter: " & spParam.ParameterName)
                End If
                ' Wildcards come only from the caller's value. For example, "%" alone matches any
                ' non-null value in that column, and a string with no % or _ behaves much like
                ' equality.
                If TypeOf spParam.Value Is String Then
                    listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If listFilters.Count > 0 Then
                strSQL += " WHERE " & Join(listFilters.ToArray(), " AND ")
            End If
            Using scmdSQLSelect As New SqlCommand(strSQL, scConnection, stTransaction) 'command
                scmdSQLSelect.CommandTimeout = 30
                scmdSQLSelect.Parameters.AddRange(aspParams)
                Using sdaSQLAdapter As New SqlDataAdapter(scmdSQLSelect) 'adapter
                    GetDataTableLike = New clsDtPalletDetails
                    sdaSQLAdapter.Fill(GetDataTableLike)  'datasource, datatable
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Applies the LIKE filtering of GetDataTableLike plus the checked sort of GetDataTableSort.
    ''' The filters are checked first and the sort string second, and a failure in either ends in a
    ''' wrapped ApplicationException.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletDetails
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim listFilters As New List(Of String)

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If Not IsPalletDetailsColumn(spParam.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""PalletDetails"". Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If listFilters.Count > 0 Then
                strSQL += " WHERE " & Join(listFilters.ToArray(), " AND ")
            End If

            ' Placed after the optional WHERE clause, as SQL requires.
            strSQL += " ORDER BY " & CheckedPalletDetailsOrderBy(strOrderBy)
            Using scmdSQLSelect As New SqlCommand(strSQL, scConnection, stTransaction) 'command
                scmdSQLSelect.CommandTimeout = 30
                scmdSQLSelect.Parameters.AddRange(aspParams)
                Using sdaSQLAdapter As New SqlDataAdapter(scmdSQLSelect) 'adapter
                    GetDataTableLikeSort = New clsDtPalletDetails
                    sdaSQLAdapter.Fill(GetDataTableLikeSort)  'datasource, datatable
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Returns, as a table, the rows for one fldPalletID and fldTransactionID pair, which is empty
    ''' when the pair is absent; the GetDataRow overload with the same keys returns only the first
    ''' of these rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long) As clsDtPalletDetails
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]" _
                    & " WHERE [fldPalletID] = @fldPalletID" _
                    & " AND [fldTransactionID] = @fldTransactionID"

            Using scmdSQLSelect As New SqlCommand(strSQL, scConnection, stTransaction) 'command
                scmdSQLSelect.CommandTimeout = 30
                scmdSQLSelect.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                scmdSQLSelect.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                Using sdaSQLAdapter As New SqlDataAdapter(scmdSQLSelect) 'adapter
                    GetDataTable = New clsDtPalletDetails
                    sdaSQLAdapter.Fill(GetDataTable)  'datasource, datatable
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same key filter as the previous method with a checked ORDER BY appended; the sort
    ''' only has an effect when the pair matches more than one row.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long) As clsDtPalletDetails
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]" _
                    & " WHERE [fldPalletID] = @fldPalletID" _
                    & " AND [fldTransactionID] = @fldTransactionID" _
                    & " ORDER BY " & CheckedPalletDetailsOrderBy(strOrderBy)

            Using scmdSQLSelect As New SqlCommand(strSQL, scConnection, stTransaction) 'command
                scmdSQLSelect.CommandTimeout = 30
                scmdSQLSelect.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                scmdSQLSelect.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                Using sdaSQLAdapter As New SqlDataAdapter(scmdSQLSelect) 'adapter
                    GetDataTableSort = New clsDtPalletDetails
                    sdaSQLAdapter.Fill(GetDataTableSort)  'datasource, datatable
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Fills a new typed dataset with every row of the table, running the query in the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPalletDetails
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            Using scmdSQLSelect As New SqlCommand(strSQL, scConnection, stTransaction) 'command
                scmdSQLSelect.CommandTimeout = 30
                Using sdaSQLAdapter As New SqlDataAdapter(scmdSQLSelect) 'adapter
                    GetDataSet = New clsDsPalletDetails
                    ' The table name argument routes the rows into the dataset's PalletDetails
                    ' table rather than a default-named one.
                    sdaSQLAdapter.Fill(GetDataSet, "PalletDetails")  'datasource, datatable
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & exc.Message, exc)
        End Try

    End Function

    ''' <summary>
    ''' Sorted form of GetDataSet; strOrderBy is validated before the command is built, and a
    ''' rejected sort surfaces wrapped.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPalletDetails
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails] ORDER BY " & CheckedPalletDetailsOrderBy(strOrderBy)

            Using scmdSQLSelect As New SqlCommand(strSQL, scConnection, stTransaction) 'command
                scmdSQLSelect.CommandTimeout = 30
                Using sdaSQLAdapter As New SqlDataAdapter(scmdSQLSelect) 'adapter
                    GetDataSetSort = New clsDsPalletDetails
                    sdaSQLAdapter.Fill(GetDataSetSort, "PalletDetails")  'datasource, datatable
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & exc.Message, exc)
        End Try

    End Function
    ''' <summary>
    ''' This whitelist is shared by IsPalletDetailsColumn, and so by every filter and sort check; it
    ''' holds the same four columns the SELECTs return.
    ''' </summary>
    Private Shared ReadOnly astrPalletDetailsColumns As String() = {"fldPalletID", "fldTransactionID", "fldPalletCartonSold", "PalletDetailDatetime"}

    ''' <summary>
    ''' Performs a linear, case-insensitive ordinal match of a bare column name against the
    ''' whitelist. An empty or Nothing name returns False, while "FLDPALLETID" returns True.
    ''' </summary>
    Private Shared Function IsPalletDetailsColumn(ByVal strName As String) As Boolean
        For Each strColumn As String In astrPalletDetailsColumns
            If String.Equals(strColumn, strName, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Validates a comma-separated sort list and returns it unchanged. Each term must be one
    ''' whitelisted column, optionally in square brackets, followed optionally by ASC or DESC in any
    ''' case.
    ''' </summary>
    Private Shared Function CheckedPalletDetailsOrderBy(ByVal strOrderBy As String) As String
        ' A missing sort is treated as an error, not as a request for unsorted output.
        If strOrderBy Is Nothing Then
            Throw New ApplicationException("Sort order missing.")
        End If
        ' An empty string or a trailing comma produces an empty term, which has no parts and is
        ' rejected below. For example, "fldPalletID," fails on its second term.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Spaces, tabs, carriage returns and line feeds all separate words, and a run of them
            ' counts as one separator, so "fldPalletID   desc" splits into two parts.
            Dim astrParts As String() = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' A term with more than two words, such as "fldPalletID COLLATE x", fails here.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            Dim strColumn As String = astrParts(0)
            ' Brackets are stripped only when the term both starts and ends with one and has at
            ' least one character inside. For example, "[fldTransactionID]" becomes
            ' fldTransactionID, while "[]" is left as is and fails the column check.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            ' Anything other than a whitelisted name is refused, including expressions, positional
            ' numbers such as "1", and names with punctuation attached.
            If Not IsPalletDetailsColumn(strColumn) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' The direction word is compared case-insensitively, so "desc" and "Asc" both pass,
            ' while any other second word fails.
            If astrParts.Length = 2 AndAlso Not String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) _
                    AndAlso Not String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The original text is returned rather than a rebuilt one, so the brackets and whitespace
        ' the caller used reach the SQL as written.
        Return strOrderBy
    End Function
End Class 'clsDbPalletDetails
