' Reads rows of the SalesShiftPayments table through ADO.NET, either into a new
' clsDsSalesShiftPayments dataset or as a single clsDrSalesShiftPayments row. Each query method
' selects the same six columns. It may add a WHERE clause, built from caller-supplied
' SqlParameters (equality, or LIKE for string values) or from the two key values. It may append an
' ORDER BY that first passes through ValidateSortExpression, then runs the command through a
' SqlDataAdapter. The dataset methods use only the connection; the data-row methods also take a
' SqlTransaction, fill a temporary clsDtSalesShiftPayments and return its first row or Nothing.
' Each query method rethrows ThreadAbortException as is and wraps any other failure in an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

#Region "DataSet Manipulation"
Partial Friend NotInheritable Class clsDbSalesShiftPayments

    ' Database interface code

    ' clsDbSalesShiftPayments is a part class designed to allow database manipulation on the "SalesShiftPayments"
    '   table in the database and provide underlying methods to access it.


    ' Get all records from table sorted by required field(s)
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection) As clsDsSalesShiftPayments

        ' The Try also covers ValidateSortExpression, so a rejected sort text reaches the caller
        ' wrapped in the "Error retrieving data" ApplicationException below, not as the bare
        ' validation exception.
        Try
            ' The sort text is the only caller-supplied piece of this SQL. SQL Server cannot bind
            ' a column name or sort direction to a parameter, so the text is concatenated here,
            ' which is why it goes through ValidateSortExpression before any command exists.
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], " & _
                        "[fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                        "FROM [SalesShiftPayments] ORDER BY " & ValidateSortExpression(strOrderBy)

            ' The nested Using blocks dispose the command and the adapter even when Fill throws,
            ' so nothing is left holding the connection.
            Using scmdThis As New SqlCommand(strSQL, scConnection)
                ' Timeout is in seconds; a query still running after 30 seconds makes Fill throw,
                ' and that exception is wrapped by the general catch.
                scmdThis.CommandTimeout = 30

                Using sdaThis As New SqlDataAdapter(scmdThis)
                    GetDataSetSort = New clsDsSalesShiftPayments
                    ' Fill opens the connection itself if it is closed and closes it again
                    ' afterwards; if the caller passed an open connection it stays open. Rows land
                    ' in the dataset table named "SalesShiftPayments", so that name must match the
                    ' table defined in clsDsSalesShiftPayments.
                    sdaThis.Fill(GetDataSetSort, "SalesShiftPayments")
                End Using
            End Using

        Catch exABT As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The wrapper text holds the table name and the original message, and the original
            ' exception stays reachable as InnerException for callers that need the SqlException
            ' details.
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataSet: " & _
                "Error retrieving data from table """ & "SalesShiftPayments" & """: " & _
                 ex.Message, ex)
        End Try

    End Function


    ' Get only selected records from table (with multiple AND conditions)
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShiftPayments

        Try
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], " & _
                        "[fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], " & _
                        "[fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                        "FROM [SalesShiftPayments]"
            'get sql parameters with AND condition

            Dim asConditions As New List(Of String) ' List of Parameters
            ' Each parameter's name doubles as the column name in the WHERE clause, so callers
            ' must name parameters after real columns, for example "@fldPaymentID".
            For Each spThis As SqlParameter In aspParams
                ' A missing "@" is thrown inside the Try, so the caller sees it wrapped: the name
                ' "fldPaymentID" yields the inner message "Parameter name missing leading '@'.
                ' Parameter: fldPaymentID" under the "Error retrieving data" prefix.
                If Not spThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If
                ' Trim strips "@" from both ends of the name: "@fldPaymentID" becomes the column
                ' "[fldPaymentID]" and the condition reads "[fldPaymentID] = @fldPaymentID".
                asConditions.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThis.ParameterName)
            Next
            ' With no parameters the SELECT has no WHERE and returns the whole table. With
            ' @fldSalesShiftID and @fldPaymentID it becomes " WHERE [fldSalesShiftID] =
            ' @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID".
            If asConditions.Count > 0 Then strSQL &= " WHERE " & Join(asConditions.ToArray, " AND ")

            Using scmdThis As New SqlCommand(strSQL, scConnection)
                scmdThis.CommandTimeout = 30
                ' The same parameter objects are attached to the command, so each placeholder
                ' written above binds by name to the value the caller set.
                scmdThis.Parameters.AddRange(aspParams)

                Using sdaThis As New SqlDataAdapter(scmdThis)
                    GetDataSet = New clsDsSalesShiftPayments
                    sdaThis.Fill(GetDataSet, "SalesShiftPayments")
                End Using
            End Using

        Catch exABT As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataSet: " & _
                "Error retrieving data from table """ & "SalesShiftPayments" & """: " & _
                 ex.Message, ex)
        End Try

    End Function

    ' Get only selected records from table sorted by required field(s)
    ' (with multiple AND conditions)
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShiftPayments

        ' The steps match the unsorted filter overload, with the sort clause added last.
        Try
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], " & _
                        "[fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], " & _
                        "[fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                        "FROM [SalesShiftPayments]"
            'get sql parameters with AND condition

            Dim asConditions As New List(Of String) ' List of Parameters
            For Each spThis As SqlParameter In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If
                asConditions.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThis.ParameterName)
            Next
            ' The WHERE must be appended before the ORDER BY, because SQL requires that order;
            ' swapping these two lines gives invalid SQL whenever parameters are passed.
            If asConditions.Count > 0 Then strSQL &= " WHERE " & Join(asConditions.ToArray, " AND ")
            ' A blank strOrderBy skips the pattern check, so the text that follows ORDER BY is
            ' then whatever OrderByTerm returns for it.
            strSQL &= " ORDER BY " & ValidateSortExpression(strOrderBy)
            Using scmdThis As New SqlCommand(strSQL, scConnection)
                scmdThis.CommandTimeout = 30
                scmdThis.Parameters.AddRange(aspParams)

                Using sdaThis As New SqlDataAdapter(scmdThis)
                    GetDataSetSort = New clsDsSalesShiftPayments
                    sdaThis.Fill(GetDataSetSort, "SalesShiftPayments")
                End Using
            End Using

        Catch exABT As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataSet: " & _
                "Error retrieving data from table """ & "SalesShiftPayments" & """: " & _
                 ex.Message, ex)
        End Try

    End Function

    ' Get records from table (with multiple LIKE conditions)
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShiftPayments

        Try
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], " & _
                        "[fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], " & _
                        "[fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                        "FROM [SalesShiftPayments]"
            'get sql parameters with AND condition

            Dim asConditions As New List(Of String) ' List of Parameters
            For Each spThis As SqlParameter In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If
                ' Only string values get LIKE, so callers supply their own wildcards: a Value of
                ' "12%" for @fldPaymentID gives "[fldPaymentID] LIKE @fldPaymentID" and matches
                ' values starting with 12, while a Long value of 12 gives "= @fldPaymentID" and an
                ' exact match.
                If TypeOf (spThis.Value) Is String Then
                    asConditions.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spThis.ParameterName)
                Else
                    asConditions.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThis.ParameterName)
                End If
            Next
            ' LIKE and equality conditions are mixed freely and all joined with AND, so every
            ' condition must hold for a row to be returned.
            If asConditions.Count > 0 Then strSQL &= " WHERE " & Join(asConditions.ToArray, " AND ")

            Using scmdThis As New SqlCommand(strSQL, scConnection)
                scmdThis.CommandTimeout = 30
                scmdThis.Parameters.AddRange(aspParams)

                Using sdaThis As New SqlDataAdapter(scmdThis)
                    GetDataSetLike = New clsDsSalesShiftPayments
                    sdaThis.Fill(GetDataSetLike, "SalesShiftPayments")
                End Using
            End Using

        Catch exABT As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataSet: " & _
                "Error retrieving data from table """ & "SalesShiftPayments" & """: " & _
                 ex.Message, ex)
        End Try

    End Function

    ' Get records from table sorted by required field(s)
    ' (with multiple LIKE conditions)
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                                        ByVal scConnection As SqlConnection, _
                                                        ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShiftPayments

        ' Combines the LIKE/equality choice of GetDataSetLike with the ORDER BY of GetDataSetSort,
        ' in that order.
        Try
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], " & _
                        "[fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], " & _
                        "[fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                        "FROM [SalesShiftPayments]"
            'get sql parameters with AND condition

            Dim asConditions As New List(Of String) ' List of Parameters
            For Each spThis As SqlParameter In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If
                If TypeOf (spThis.Value) Is String Then
                    asConditions.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spThis.ParameterName)
                Else
                    asConditions.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThis.ParameterName)
                End If
            Next
            If asConditions.Count > 0 Then strSQL &= " WHERE " & Join(asConditions.ToArray, " AND ")
            ' Placed after the WHERE for the same reason as in GetDataSetSort.
            strSQL &= " ORDER BY " & ValidateSortExpression(strOrderBy)
            Using scmdThis As New SqlCommand(strSQL, scConnection)
                scmdThis.CommandTimeout = 30
                scmdThis.Parameters.AddRange(aspParams)

                Using sdaThis As New SqlDataAdapter(scmdThis)
                    GetDataSetLikeSort = New clsDsSalesShiftPayments
                    sdaThis.Fill(GetDataSetLikeSort, "SalesShiftPayments")
                End Using
            End Using

        Catch exABT As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataSet: " & _
                "Error retrieving data from table """ & "SalesShiftPayments" & """: " & _
                 ex.Message, ex)
        End Try

    End Function


#Region "Datatable Primary Key Operations"
    ''' <summary>
    ''' Looks up by both fldSalesShiftID and fldPaymentID, the two columns the code uses together as
    ''' the key, so the dataset holds the matching row or is empty.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                ByVal lngfldSalesShiftID As Long, _
                ByVal lngfldPaymentID As Long) As clsDsSalesShiftPayments

        Try
            ' Const works here because nothing caller-supplied enters the text; both key values
            ' travel only as parameters.
            Const strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], " & _
                        "[fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], " & _
                        "[fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                        "FROM [SalesShiftPayments] WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

            Using scmdThis As New SqlCommand(strSQL, scConnection)
                scmdThis.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the .NET type, so a Long is sent as
                ' bigint.
                scmdThis.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                scmdThis.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                Using sdaThis As New SqlDataAdapter(scmdThis)
                    GetDataSet = New clsDsSalesShiftPayments
                    sdaThis.Fill(GetDataSet, "SalesShiftPayments")
                End Using
            End Using

        Catch exABT As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataSet: " & _
                "Error retrieving data from table """ & "SalesShiftPayments" & """: " & _
                 ex.Message, ex)
        End Try

    End Function

    ' Get records from table sorted by required field(s)
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal lngfldSalesShiftID As Long, _
                ByVal lngfldPaymentID As Long) As clsDsSalesShiftPayments

        Try
            ' Sorting a key lookup only matters if the two columns do not identify one row; the
            ' clause is still validated like every other sort text.
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], " & _
                        "[fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], " & _
                        "[fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                        "FROM [SalesShiftPayments] WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID " & _
                        "ORDER BY " & ValidateSortExpression(strOrderBy)
            Using scmdThis As New SqlCommand(strSQL, scConnection)
                scmdThis.CommandTimeout = 30

                scmdThis.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                scmdThis.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                Using sdaThis As New SqlDataAdapter(scmdThis)
                    GetDataSetSort = New clsDsSalesShiftPayments
                    sdaThis.Fill(GetDataSetSort, "SalesShiftPayments")
                End Using
            End Using

        Catch exABT As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataSet: " & _
                "Error retrieving data from table """ & "SalesShiftPayments" & """: " & _
                 ex.Message, ex)
        End Try

    End Function


#End Region

    ' Get a single record from table by its primary key
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                ByVal lngfldSalesShiftID As Long, _
                ByVal lngfldPaymentID As Long) As clsDsSalesShiftPayments

        ' Runs the same key query as the keyed GetDataSet overload and also returns a dataset, not
        ' a row; only the wrapper message differs.
        Try
            Const strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], " & _
                        "[fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], " & _
                        "[fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                        "FROM [SalesShiftPayments] WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

            Using scmdThis As New SqlCommand(strSQL, scConnection)
                scmdThis.CommandTimeout = 30

                scmdThis.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                scmdThis.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                Using sdaThis As New SqlDataAdapter(scmdThis)
                    GetRecord = New clsDsSalesShiftPayments
                    sdaThis.Fill(GetRecord, "SalesShiftPayments")
                End Using
            End Using

        Catch exABT As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetRecord: " & _
                "Error retrieving data from table """ & "SalesShiftPayments" & """: " & _
                 ex.Message, ex)
        End Try

    End Function

    ' Get selected records from table (with multiple AND conditions)
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShiftPayments

        ' Builds its equality WHERE the same way as the parameter-array GetDataSet, so it also
        ' returns the whole table when no parameters are passed.
        Try
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], " & _
                        "[fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], " & _
                        "[fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                        "FROM [SalesShiftPayments]"
            'get sql parameters with AND condition

            Dim asConditions As New List(Of String) ' List of Parameters
            For Each spThis As SqlParameter In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If
                asConditions.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThis.ParameterName)
            Next
            If asConditions.Count > 0 Then strSQL &= " WHERE " & Join(asConditions.ToArray, " AND ")

            Using scmdThis As New SqlCommand(strSQL, scConnection)
                scmdThis.CommandTimeout = 30
                scmdThis.Parameters.AddRange(aspParams)

                Using sdaThis As New SqlDataAdapter(scmdThis)
                    GetRecord = New clsDsSalesShiftPayments
                    sdaThis.Fill(GetRecord, "SalesShiftPayments")
                End Using
            End Using

        Catch exABT As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetRecord: " & _
                "Error retrieving data from table """ & "SalesShiftPayments" & """: " & _
                 ex.Message, ex)
        End Try

    End Function

    ' Get selected records from table (with multiple LIKE conditions)
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesShiftPayments

        ' Same LIKE-for-strings rule as GetDataSetLike, reported under the GetRecord name when it
        ' fails.
        Try
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], " & _
                        "[fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], " & _
                        "[fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                        "FROM [SalesShiftPayments]"
            'get sql parameters with AND condition

            Dim asConditions As New List(Of String) ' List of Parameters
            For Each spThis As SqlParameter In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If
                If TypeOf (spThis.Value) Is String Then
                    asConditions.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spThis.ParameterName)
                Else
                    asConditions.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThis.ParameterName)
                End If
            Next
            If asConditions.Count > 0 Then strSQL &= " WHERE " & Join(asConditions.ToArray, " AND ")

            Using scmdThis As New SqlCommand(strSQL, scConnection)
                scmdThis.CommandTimeout = 30
                scmdThis.Parameters.AddRange(aspParams)

                Using sdaThis As New SqlDataAdapter(scmdThis)
                    GetRecordLike = New clsDsSalesShiftPayments
                    sdaThis.Fill(GetRecordLike, "SalesShiftPayments")
                End Using
            End Using

        Catch exABT As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetRecord: " & _
                "Error retrieving data from table """ & "SalesShiftPayments" & """: " & _
                 ex.Message, ex)
        End Try

    End Function

    ' Get the first record from table as a data row
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction) As clsDrSalesShiftPayments

        ' Starting from Nothing means an empty table, with no row to return, yields Nothing rather
        ' than an exception; callers must check for it.
        GetDataRow = Nothing
        Try
            ' No WHERE and no ORDER BY, so every row is fetched and only the first kept, and which
            ' row is first depends on the order the server returns.
            Const strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], " & _
                        "[fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], " & _
                        "[fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                        "FROM [SalesShiftPayments]"

            ' Passing the transaction lets this read run on a connection that has a pending local
            ' transaction, which SqlCommand otherwise refuses, and lets it see that transaction's
            ' own uncommitted changes.
            Using scmdThis As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdThis.CommandTimeout = 30

                Using sdaThis As New SqlDataAdapter(scmdThis)
                    ' Filling the typed table rather than a plain DataTable is what lets its rows
                    ' be cast to clsDrSalesShiftPayments below.
                    Using dtThis As New clsDtSalesShiftPayments
                        sdaThis.Fill(dtThis)
                        If dtThis.Rows.Count > 0 Then
                            ' If the table's rows were not of the typed row class, this cast would
                            ' throw, and the general catch would wrap the error.
                            GetDataRow = DirectCast(dtThis.Rows(0), clsDrSalesShiftPayments)
                        End If
                    End Using
                End Using
            End Using

        Catch exABT As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataRow: " & _
                "Error retrieving data from table """ & "SalesShiftPayments" & """: " & _
                 ex.Message, ex)
        End Try

    End Function

    ' Get the first selected record from table as a data row (with multiple AND conditions)
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter) As clsDrSalesShiftPayments

        ' Same equality filter as the parameter-array GetDataSet, but run inside the given
        ' transaction and reduced to the first matching row, or Nothing if none match.
        GetDataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], " & _
                        "[fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], " & _
                        "[fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                        "FROM [SalesShiftPayments]"
            'get sql parameters with AND condition

            Dim asConditions As New List(Of String) ' List of Parameters
            ' Each name must start with "@" and match a column, as in the dataset overloads; the
            ' condition text is built the same way.
            For Each spThis As SqlParameter In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If
                asConditions.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThis.ParameterName)
            Next
            If asConditions.Count > 0 Then strSQL &= " WHERE " & Join(asConditions.ToArray, " AND ")

            Using scmdThis As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdThis.CommandTimeout = 30
                scmdThis.Parameters.AddRange(aspParams)

                Using sdaThis As New SqlDataAdapter(scmdThis)
                    Using dtThis As New clsDtSalesShiftPayments
                        sdaThis.Fill(dtThis)
                        ' Several rows can match the conditions; all are read, and only row 0 is
                        ' returned, in whatever order the server produced them.
                        If dtThis.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dtThis.Rows(0), clsDrSalesShiftPayments)
                        End If
                    End Using
                End Using
            End Using

        Catch exABT As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataRow: " & _
                "Error retrieving data from table """ & "SalesShiftPayments" & """: " & _
                 ex.Message, ex)
        End Try

    End Function

    ' Get the first selected record from table as a data row (with multiple LIKE conditions)
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter) As clsDrSalesShiftPayments

        ' Same LIKE-for-strings filter as GetDataSetLike, inside the transaction, returning only
        ' the first match or Nothing.
        GetDataRowLike = Nothing
        Try
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], " & _
                        "[fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], " & _
                        "[fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                        "FROM [SalesShiftPayments]"
            'get sql parameters with AND condition

            Dim asConditions As New List(Of String) ' List of Parameters
            For Each spThis As SqlParameter In aspParams
                If Not spThis.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spThis.ParameterName)
                End If
                ' A string value means pattern matching, so "%" in the value widens the match; any
                ' other value type falls back to an exact comparison.
                If TypeOf (spThis.Value) Is String Then
                    asConditions.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spThis.ParameterName)
                Else
                    asConditions.Add("[" & spThis.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spThis.ParameterName)
                End If
            Next
            If asConditions.Count > 0 Then strSQL &= " WHERE " & Join(asConditions.ToArray, " AND ")

            Using scmdThis As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdThis.CommandTimeout = 30
                scmdThis.Parameters.AddRange(aspParams)

                Using sdaThis As New SqlDataAdapter(scmdThis)
                    Using dtThis As New clsDtSalesShiftPayments
                        sdaThis.Fill(dtThis)
                        If dtThis.Rows.Count > 0 Then
                            GetDataRowLike = DirectCast(dtThis.Rows(0), clsDrSalesShiftPayments)
                        End If
                    End Using
                End Using
            End Using

        Catch exABT As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataRow: " & _
                "Error retrieving data from table """ & "SalesShiftPayments" & """: " & _
                 ex.Message, ex)
        End Try

    End Function

    ' Get a single record from table by its primary key as a data row
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal lngfldSalesShiftID As Long, _
                ByVal lngfldPaymentID As Long) As clsDrSalesShiftPayments

        ' Key lookup inside the caller's transaction, so a row inserted earlier in the same
        ' uncommitted transaction can be found here.
        GetDataRow = Nothing
        Try
            Const strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], " & _
                        "[fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], " & _
                        "[fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] " & _
                        "FROM [SalesShiftPayments] WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

            ' The command is enlisted in stTransaction, and the two Long keys are bound as bigint
            ' parameters just below.
            Using scmdThis As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdThis.CommandTimeout = 30

                scmdThis.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                scmdThis.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                Using sdaThis As New SqlDataAdapter(scmdThis)
                    Using dtThis As New clsDtSalesShiftPayments
                        sdaThis.Fill(dtThis)
                        If dtThis.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dtThis.Rows(0), clsDrSalesShiftPayments)
                        End If
                    End Using
                End Using
            End Using

        Catch exABT As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataRow: " & _
                "Error retrieving data from table """ & "SalesShiftPayments" & """: " & _
                 ex.Message, ex)
        End Try

    End Function

    ' Allow only column names, brackets, commas, dots and sort keywords in an ORDER BY clause
    Private Shared Function ValidateSortExpression(ByVal strOrderBy As String) As String
        ' The pattern admits only column names, each with an optional ASC or DESC. "[fldPaymentID]
        ' DESC, fldSalesShiftID" passes; any text with a quote, semicolon, dash or parenthesis is
        ' refused.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso _
            Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' The check runs only for non-empty text; a null or empty strOrderBy skips it and goes
            ' straight to OrderByTerm.
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        ' The returned text is pasted directly after "ORDER BY" by every sorted query method, so
        ' it must be a complete, valid sort list.
        Return OrderByTerm(strOrderBy)
    End Function

End Class
#End Region
