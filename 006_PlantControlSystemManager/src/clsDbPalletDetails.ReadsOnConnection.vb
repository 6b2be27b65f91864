' Reads rows of the PalletDetails table over a caller-supplied SqlConnection and returns them
' either as a clsDtPalletDetails table or inside a clsDsPalletDetails data set. Each method builds
' one SELECT of the same four columns. It then adds a WHERE clause built either from the two key
' values or from the caller's SqlParameter list, optionally appends an ORDER BY built by
' OrderByTerm, and lets a SqlDataAdapter fill a new result object. In the parameter-list methods a
' parameter's name is also its column name, so "@fldPalletID" filters on [fldPalletID], and the
' Like variants test string-valued parameters with LIKE instead of =. Failures other than thread
' aborts reach callers wrapped in an ApplicationException whose message names the table.
Imports System.Data.Sql
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPalletDetails

#Region " Queries "

    ''' <summary>
    ''' Returns the rows whose columns equal all the given parameter values, joined with AND; an
    ''' empty parameter list reads the whole table. Each parameter name must be a column name with a
    ''' leading '@', because the same name is used both as the column and as the placeholder.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDtPalletDetails
        Try
            ' Get table.
            Dim lspParams As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' is rejected before any SQL runs. The throw is inside the Try,
                ' so the general Catch below wraps it again and callers see this message nested
                ' under the "Error retrieving data" prefix.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends of the name, so "@fldPalletID" gives
                ' "[fldPalletID] = @fldPalletID". Only the column name goes into the SQL text; the
                ' value travels separately as a parameter.
                lspParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            ' With the parameters @fldPalletID and @fldTransactionID this appends " WHERE
            ' [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID". With none,
            ' no clause is added and every row is read.
            If lspParams.Count > 0 Then strSQL &= " WHERE " & Join(lspParams.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds. A query still running after 30 seconds fails with a
                ' SqlException, which the general Catch wraps.
                scCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are added to this command, not copies.
                ' SqlParameterCollection refuses a parameter that another collection still holds,
                ' so the same objects cannot be passed to a second command while this one has
                ' them.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim Table As New clsDtPalletDetails
                    ' Fill opens the connection itself if it is closed and closes it again
                    ' afterwards. A connection the caller already opened is left open.
                    sdaAdapter.Fill(Table)
                    ' The table is returned from inside both Using blocks. The command and adapter
                    ' are disposed on the way out, and the filled table passes to the caller.
                    Return Table
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so the general handler below cannot turn it
            ' into an ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so callers can still read the
            ' SqlException details, such as the error number and server message.
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same equality filtering as the parameter-list GetDataTable, then sorts by the text
    ''' that OrderByTerm returns for strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDtPalletDetails
        Try
            ' Get table.
            Dim lspParams As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lspParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If lspParams.Count > 0 Then strSQL &= " WHERE " & Join(lspParams.ToArray, " AND ")
            ' The sort text is appended as written after the WHERE clause. It must be a complete
            ' ORDER BY list, such as "[PalletDetailDatetime] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim Table As New clsDtPalletDetails
                    sdaAdapter.Fill(Table)
                    Return Table
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like the parameter-list GetDataTable, except that any parameter whose value is a
    ''' String becomes a LIKE test. Callers must put wildcards such as '%' or '_' into the value
    ''' itself; other values keep exact equality.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDtPalletDetails
        Try
            ' Get table.
            Dim lspParams As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The test checks the runtime type of Value. A Long, a DateTime or DBNull.Value is
                ' not a String, so it falls to '='. Under SQL Server's default ANSI_NULLS setting,
                ' "= NULL" matches no row.
                If TypeOf spParam.Value Is String Then
                    lspParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    lspParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Example: @fldPalletID = 7 (a Long) and @fldPalletCartonSold = "A%" (a String) give "
            ' WHERE [fldPalletID] = @fldPalletID AND [fldPalletCartonSold] LIKE
            ' @fldPalletCartonSold".
            If lspParams.Count > 0 Then strSQL &= " WHERE " & Join(lspParams.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim Table As New clsDtPalletDetails
                    sdaAdapter.Fill(Table)
                    Return Table
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Combines the LIKE rules of GetDataTableLike with the sorting of GetDataTableSort. The ORDER
    ''' BY is appended after any WHERE clause, which is the clause order SQL requires.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDtPalletDetails
        Try
            ' Get table.
            Dim lspParams As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lspParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    lspParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lspParams.Count > 0 Then strSQL &= " WHERE " & Join(lspParams.ToArray, " AND ")
            ' The result of OrderByTerm is joined into the SQL text rather than passed as a
            ' parameter. ORDER BY cannot name a column through a parameter, so whatever
            ' OrderByTerm returns runs as SQL.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim Table As New clsDtPalletDetails
                    sdaAdapter.Fill(Table)
                    Return Table
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fixed-key overload: it selects rows by both fldPalletID and fldTransactionID. The
    ''' placeholder names are literal here, so no '@' check is needed. It returns an empty table
    ''' when nothing matches, and the query itself does not limit how many rows can match.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long) As clsDtPalletDetails
        Try
            ' Get table.
            Dim strSQL As String = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, so both keys are sent
                ' as bigint.
                scCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim Table As New clsDtPalletDetails
                    sdaAdapter.Fill(Table)
                    Return Table
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Key lookup with sorting; the ORDER BY follows the fixed two-key WHERE clause in a single
    ''' string.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long) As clsDtPalletDetails
        Try
            ' Get table.
            Dim strSQL As String = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' These names must match the placeholders in strSQL exactly. If one is renamed
                ' without the other, SQL Server reports that a parameter was not supplied.
                scCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim Table As New clsDtPalletDetails
                    sdaAdapter.Fill(Table)
                    Return Table
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole table, with no filter or sort, into a new clsDsPalletDetails.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsPalletDetails
        Try
            ' Get table.
            Dim strSQL As String = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim Table As New clsDsPalletDetails
                    ' Because the source-table name is "PalletDetails", the rows go into the data
                    ' set's table of that name, which Fill creates if the data set lacks it.
                    ' Callers should therefore read the result through that table name.
                    sdaAdapter.Fill(Table, "PalletDetails")
                    Return Table
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Whole-table read sorted by OrderByTerm(strOrderBy). With no WHERE clause, the ORDER BY
    ''' follows FROM directly.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsPalletDetails
        Try
            ' Get table.
            Dim strSQL As String = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails] ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim Table As New clsDsPalletDetails
                    sdaAdapter.Fill(Table, "PalletDetails")
                    Return Table
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data-set counterpart of the parameter-list GetDataTable: it builds the same WHERE clause and
    ''' applies the same '@' check, and loads the result under the "PalletDetails" table name. A
    ''' call with only a connection resolves to the one-argument overload, not to this one.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsPalletDetails
        Try
            ' Get table.
            Dim lspParams As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lspParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If lspParams.Count > 0 Then strSQL &= " WHERE " & Join(lspParams.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim Table As New clsDsPalletDetails
                    ' The data set is created fresh on every call, so no rows from earlier reads
                    ' are merged into it.
                    sdaAdapter.Fill(Table, "PalletDetails")
                    Return Table
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter plus sorting, loaded into a data set; the clause order is WHERE and then
    ''' ORDER BY, as in GetDataTableSort.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsPalletDetails
        Try
            ' Get table.
            Dim lspParams As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lspParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If lspParams.Count > 0 Then strSQL &= " WHERE " & Join(lspParams.ToArray, " AND ")
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim Table As New clsDsPalletDetails
                    sdaAdapter.Fill(Table, "PalletDetails")
                    Return Table
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data-set counterpart of GetDataTableLike: String values are tested with LIKE and all other
    ''' values with '='.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLike(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsPalletDetails
        Try
            ' Get table.
            Dim lspParams As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lspParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    lspParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Every condition is joined with AND, so each added parameter can only narrow the
            ' result. These methods cannot express an OR between parameters.
            If lspParams.Count > 0 Then strSQL &= " WHERE " & Join(lspParams.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim Table As New clsDsPalletDetails
                    sdaAdapter.Fill(Table, "PalletDetails")
                    Return Table
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Data-set counterpart of GetDataTableLikeSort, combining the LIKE rules with the OrderByTerm
    ''' sort.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsPalletDetails
        Try
            ' Get table.
            Dim lspParams As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lspParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    lspParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lspParams.Count > 0 Then strSQL &= " WHERE " & Join(lspParams.ToArray, " AND ")
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim Table As New clsDsPalletDetails
                    sdaAdapter.Fill(Table, "PalletDetails")
                    Return Table
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data-set form of the two-key lookup; it returns an empty "PalletDetails" table inside the
    ''' data set when no row matches.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long) As clsDsPalletDetails
        Try
            ' Get table.
            Dim strSQL As String = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim Table As New clsDsPalletDetails
                    sdaAdapter.Fill(Table, "PalletDetails")
                    Return Table
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Two-key lookup loaded into a data set and sorted by OrderByTerm(strOrderBy), in a single SQL
    ''' string.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long) As clsDsPalletDetails
        Try
            ' Get table.
            Dim strSQL As String = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim Table As New clsDsPalletDetails
                    sdaAdapter.Fill(Table, "PalletDetails")
                    Return Table
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same two-key query as the matching GetDataSet overload; only the error prefix
    ''' differs. Zero rows is a normal result rather than an error, so callers that expect one
    ''' record should check the row count.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long) As clsDsPalletDetails
        Try
            ' Get table.
            Dim strSQL As String = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim Table As New clsDsPalletDetails
                    sdaAdapter.Fill(Table, "PalletDetails")
                    Return Table
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetRecord: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter over the caller's parameters, identical to the parameter-list GetDataSet
    ''' apart from the error text. With no parameters it returns the whole table, not one record.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsPalletDetails
        Try
            ' Get table.
            Dim lspParams As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lspParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If lspParams.Count > 0 Then strSQL &= " WHERE " & Join(lspParams.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' As in the other parameter-list methods, the caller's parameter objects become
                ' part of this command's collection.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim Table As New clsDsPalletDetails
                    sdaAdapter.Fill(Table, "PalletDetails")
                    Return Table
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetRecord: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
