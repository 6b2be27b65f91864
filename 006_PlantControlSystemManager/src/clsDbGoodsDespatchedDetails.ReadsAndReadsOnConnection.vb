' Reads rows of the GoodsDespatchedDetails table into typed data objects: a filled data set, a
' single typed row, or a whole typed table. The GetRecord methods open and close their own
' connection from modGlobals.Connection.PcsConnectionString. The GetDataRow and GetDataTable
' families run on a connection the caller passes in. Filters come either from the two key columns
' as fixed parameters or from SqlParameter arrays whose names, minus the '@', become column names
' in a WHERE clause joined with AND, and the Like variants switch string values to LIKE. Sorted
' variants screen the ORDER BY text with IsSafeOrderBy before appending it, and failures other
' than thread aborts are rethrown as ApplicationException with the original as InnerException.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGoodsDespatchedDetails

#Region "Get Single Record Methods"

    ''' <summary>
    ''' Looks up one detail line by its two-part key, despatch ID plus product code, and returns a
    ''' new data set holding the match; when nothing matches, no rows are added and the data set is
    ''' still returned, not Nothing.
    ''' </summary>
    Friend Shared Function [GetRecord](ByVal lngfldGoodsDespatchedID As Long, ByVal strfldProductCode As String) As clsDsGoodsDespatchedDetails
        Try
            Dim strSQL As String = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                    "FROM [GoodsDespatchedDetails] " & _
                    "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"
            ' The connection is created from the shared connection string and lives only for this
            ' call, so the caller needs no open connection; the Using block disposes it even when
            ' Fill throws.
            Using cnSQL As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSQL.Open()
                Using cmdSQL As New SqlCommand(strSQL, cnSQL)
                    ' CommandTimeout is in seconds; a query running longer than 30 raises a
                    ' SqlException, which the general Catch below wraps.
                    cmdSQL.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET value, so the Long and the
                    ' String are sent as typed parameter values and never become part of the SQL
                    ' text.
                    cmdSQL.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                    cmdSQL.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using daSQL As New SqlDataAdapter(cmdSQL)
                        ' The function variable is given the new data set before Fill so that Fill
                        ' writes straight into the object being returned; if Fill throws, the
                        ' Catch rethrows and nothing is returned.
                        [GetRecord] = New clsDsGoodsDespatchedDetails
                        ' Rows go into the data set table named GoodsDespatchedDetails; Fill uses
                        ' that name to find the table and adds one if the data set has none by
                        ' that name.
                        daSQL.Fill([GetRecord], "GoodsDespatchedDetails")
                    End Using
                End Using
                ' On the normal path the connection is closed here; if an exception skips this
                ' line, disposal at End Using closes it instead.
                cnSQL.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            ' Thread aborts are rethrown untouched ahead of the general handler, so they are never
            ' wrapped in ApplicationException.
            Throw
        Catch eX As Exception
            ' Any other failure is wrapped with the method and table name, and the original is
            ' kept as InnerException so its stack and SQL error details survive.
            Throw New ApplicationException( _
                "clsDbGoodsDespatchedDetails.GetRecord: Error retrieving data from table ""GoodsDespatchedDetails"": " & eX.Message, eX)
        End Try
    End Function

    Friend Shared Function [GetRecord](ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatchedDetails
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                    "FROM [GoodsDespatchedDetails]"
            For Each spParam In aspParams
                ' The check runs before any SQL is built or sent; the Throw lands in this method's
                ' own Catch, so the caller sees it wrapped in a second ApplicationException whose
                ' message starts with the method name.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends, so "@fldProductCode" gives the clause
                ' [fldProductCode] = @fldProductCode; only the name goes into the SQL text, while
                ' the value travels as a parameter.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Conditions are joined with AND, so two parameters restrict by both columns at once;
            ' with an empty array no WHERE is added and every row is read.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cnSQL As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSQL.Open()
                Using cmdSQL As New SqlCommand(strSQL, cnSQL)
                    cmdSQL.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to this command, which is
                    ' how the placeholders built above get their values.
                    cmdSQL.Parameters.AddRange(aspParams)
                    Using daSQL As New SqlDataAdapter(cmdSQL)
                        [GetRecord] = New clsDsGoodsDespatchedDetails
                        daSQL.Fill([GetRecord], "GoodsDespatchedDetails")
                    End Using
                End Using
                cnSQL.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            ' Both the missing-'@' error raised above and database errors end up here and are
            ' wrapped with the method and table name, keeping the original as InnerException.
            Throw New ApplicationException( _
                "clsDbGoodsDespatchedDetails.GetRecord: Error retrieving data from table ""GoodsDespatchedDetails"": " & eX.Message, eX)
        End Try
    End Function

    Friend Shared Function [GetRecordLike](ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatchedDetails
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                    "FROM [GoodsDespatchedDetails]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on the column: a Long gets
                ' =, and a Value of Nothing or DBNull is not a String, so it also gets =.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cnSQL As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSQL.Open()
                Using cmdSQL As New SqlCommand(strSQL, cnSQL)
                    cmdSQL.CommandTimeout = 30
                    cmdSQL.Parameters.AddRange(aspParams)
                    Using daSQL As New SqlDataAdapter(cmdSQL)
                        [GetRecordLike] = New clsDsGoodsDespatchedDetails
                        daSQL.Fill([GetRecordLike], "GoodsDespatchedDetails")
                    End Using
                End Using
                cnSQL.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                 "clsDbGoodsDespatchedDetails.GetRecord: Error retrieving data from table ""GoodsDespatchedDetails"": " & eX.Message, eX)
        End Try
    End Function

#End Region

#Region "Get Single Data Row Methods"

    ''' <summary>
    ''' Reads the table with no filter and no ORDER BY on the caller's connection and returns only
    ''' the first row received, or Nothing for an empty table; without ORDER BY, which row arrives
    ''' first is up to the server.
    ''' </summary>
    Friend Shared Function [GetDataRow](ByVal scConnection As SqlConnection) As clsDrGoodsDespatchedDetails
        Try
            Dim strSQL As String = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                    "FROM [GoodsDespatchedDetails]"
            ' Nothing is set first so that an empty result falls through and the method returns
            ' Nothing.
            [GetDataRow] = Nothing
            ' The connection is not opened here: SqlDataAdapter.Fill opens a closed connection and
            ' closes it again afterwards, and leaves an already open one open, so either state
            ' works and the caller keeps ownership.
            Using cmdSQL As New SqlCommand(strSQL, scConnection)
                cmdSQL.CommandTimeout = 30
                Using daSQL As New SqlDataAdapter(cmdSQL)
                    Using dtRecord As New clsDtGoodsDespatchedDetails
                        daSQL.Fill(dtRecord)
                        ' Rows(0) is cast to the typed row class, which relies on the typed table
                        ' creating rows of that class; only the first row is handed back.
                        If dtRecord.Rows.Count > 0 Then [GetDataRow] = CType(dtRecord.Rows(0), clsDrGoodsDespatchedDetails)
                    End Using
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                "clsDbGoodsDespatchedDetails.GetDataRow: Error retrieving data from table ""GoodsDespatchedDetails"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Finds the first row whose columns equal all given parameters on the caller's connection, or
    ''' Nothing when none match; with no parameters it returns the first row of the whole table.
    ''' </summary>
    Friend Shared Function [GetDataRow](ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrGoodsDespatchedDetails
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                    "FROM [GoodsDespatchedDetails]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            [GetDataRow] = Nothing
            Using cmdSQL As New SqlCommand(strSQL, scConnection)
                cmdSQL.CommandTimeout = 30
                cmdSQL.Parameters.AddRange(aspParams)
                Using daSQL As New SqlDataAdapter(cmdSQL)
                    Using dtRecord As New clsDtGoodsDespatchedDetails
                        daSQL.Fill(dtRecord)
                        If dtRecord.Rows.Count > 0 Then [GetDataRow] = CType(dtRecord.Rows(0), clsDrGoodsDespatchedDetails)
                    End Using
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                "clsDbGoodsDespatchedDetails.GetDataRow: Error retrieving data from table ""GoodsDespatchedDetails"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' LIKE form of the filtered GetDataRow: string values use LIKE, other values use =, and only
    ''' the first matching row is returned, or Nothing.
    ''' </summary>
    Friend Shared Function [GetDataRowLike](ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrGoodsDespatchedDetails
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                    "FROM [GoodsDespatchedDetails]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            [GetDataRowLike] = Nothing
            Using cmdSQL As New SqlCommand(strSQL, scConnection)
                cmdSQL.CommandTimeout = 30
                cmdSQL.Parameters.AddRange(aspParams)
                Using daSQL As New SqlDataAdapter(cmdSQL)
                    Using dtRecord As New clsDtGoodsDespatchedDetails
                        daSQL.Fill(dtRecord)
                        If dtRecord.Rows.Count > 0 Then [GetDataRowLike] = CType(dtRecord.Rows(0), clsDrGoodsDespatchedDetails)
                    End Using
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
               "clsDbGoodsDespatchedDetails.GetDataRow: Error retrieving data from table ""GoodsDespatchedDetails"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Key lookup on the caller's connection; both parts of the key must match, and the first row
    ''' for that pair is returned, or Nothing when there is none.
    ''' </summary>
    Friend Shared Function [GetDataRow](ByVal scConnection As SqlConnection, ByVal lngfldGoodsDespatchedID As Long, ByVal strfldProductCode As String) As clsDrGoodsDespatchedDetails
        Try
            Dim strSQL As String = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                    "FROM [GoodsDespatchedDetails] " & _
                    "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"
            [GetDataRow] = Nothing
            Using cmdSQL As New SqlCommand(strSQL, scConnection)
                cmdSQL.CommandTimeout = 30
                ' These parameter names must equal the placeholders in the SQL text above;
                ' renaming one without the other makes the server reject the query, and the Catch
                ' wraps that error.
                cmdSQL.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                cmdSQL.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daSQL As New SqlDataAdapter(cmdSQL)
                    Using dtRecord As New clsDtGoodsDespatchedDetails
                        daSQL.Fill(dtRecord)
                        If dtRecord.Rows.Count > 0 Then [GetDataRow] = CType(dtRecord.Rows(0), clsDrGoodsDespatchedDetails)
                    End Using
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                "clsDbGoodsDespatchedDetails.GetDataRow: Error retrieving data from table ""GoodsDespatchedDetails"": " & eX.Message, eX)
        End Try
    End Function

#End Region

#Region "Get Data Table Methods"

    ''' <summary>
    ''' Returns every row of the table in a new typed table; an empty source table gives an empty
    ''' typed table, not Nothing.
    ''' </summary>
    Friend Shared Function [GetDataTable](ByVal scConnection As SqlConnection) As clsDtGoodsDespatchedDetails
        Try
            Dim strSQL As String = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                    "FROM [GoodsDespatchedDetails]"
            Using cmdSQL As New SqlCommand(strSQL, scConnection)
                cmdSQL.CommandTimeout = 30
                Using daSQL As New SqlDataAdapter(cmdSQL)
                    [GetDataTable] = New clsDtGoodsDespatchedDetails
                    ' Fill maps result columns to the typed table's columns by name, so the SELECT
                    ' list must keep the table's column names.
                    daSQL.Fill([GetDataTable])
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                "clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows sorted by strOrderBy; because the sort text becomes part of the SQL itself
    ''' and cannot be sent as a parameter, it is screened by IsSafeOrderBy and passed through
    ''' OrderByTerm before being appended.
    ''' </summary>
    Friend Shared Function [GetDataTableSort](ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtGoodsDespatchedDetails
        Try
            ' The rejection is thrown inside the Try, so the caller receives it wrapped: the outer
            ' message names GetDataTable, and the inner one reads "Invalid sort expression: "
            ' followed by the rejected text.
            If Not IsSafeOrderBy(strOrderBy) Then _
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim strSQL As String = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                    "FROM [GoodsDespatchedDetails] " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSQL As New SqlCommand(strSQL, scConnection)
                cmdSQL.CommandTimeout = 30
                Using daSQL As New SqlDataAdapter(cmdSQL)
                    [GetDataTableSort] = New clsDtGoodsDespatchedDetails
                    daSQL.Fill([GetDataTableSort])
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                "clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Filtered table read on the caller's connection; each parameter becomes an equality test, the
    ''' tests are combined with AND, and an empty array returns the whole table.
    ''' </summary>
    Friend Shared Function [GetDataTable](ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsDespatchedDetails
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                    "FROM [GoodsDespatchedDetails]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cmdSQL As New SqlCommand(strSQL, scConnection)
                cmdSQL.CommandTimeout = 30
                cmdSQL.Parameters.AddRange(aspParams)
                Using daSQL As New SqlDataAdapter(cmdSQL)
                    [GetDataTable] = New clsDtGoodsDespatchedDetails
                    daSQL.Fill([GetDataTable])
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                "clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Filters the same way as the parameter-array GetDataTable and then sorts; ORDER BY is
    ''' appended after the WHERE clause, the order SQL requires.
    ''' </summary>
    Friend Shared Function [GetDataTableSort](ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                              ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsDespatchedDetails
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                    "FROM [GoodsDespatchedDetails]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' The sort check runs after the WHERE text is built but before any command runs, so a
            ' rejected sort expression never reaches the server.
            If Not IsSafeOrderBy(strOrderBy) Then _
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSQL As New SqlCommand(strSQL, scConnection)
                cmdSQL.CommandTimeout = 30
                cmdSQL.Parameters.AddRange(aspParams)
                Using daSQL As New SqlDataAdapter(cmdSQL)
                    [GetDataTableSort] = New clsDtGoodsDespatchedDetails
                    daSQL.Fill([GetDataTableSort])
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                "clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & eX.Message, eX)
        End Try
    End Function

    Friend Shared Function [GetDataTableLike](ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsDespatchedDetails
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                    "FROM [GoodsDespatchedDetails]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' As in GetRecordLike, the runtime type of each Value, not the column type,
                ' decides between LIKE and =.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cmdSQL As New SqlCommand(strSQL, scConnection)
                cmdSQL.CommandTimeout = 30
                cmdSQL.Parameters.AddRange(aspParams)
                Using daSQL As New SqlDataAdapter(cmdSQL)
                    [GetDataTableLike] = New clsDtGoodsDespatchedDetails
                    daSQL.Fill([GetDataTableLike])
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                "clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filter with a screened ORDER BY, so only the matched rows are sorted.
    ''' </summary>
    Friend Shared Function [GetDataTableLikeSort](ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                                  ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsDespatchedDetails
        Try
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                    "FROM [GoodsDespatchedDetails]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            If Not IsSafeOrderBy(strOrderBy) Then _
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSQL As New SqlCommand(strSQL, scConnection)
                cmdSQL.CommandTimeout = 30
                cmdSQL.Parameters.AddRange(aspParams)
                Using daSQL As New SqlDataAdapter(cmdSQL)
                    [GetDataTableLikeSort] = New clsDtGoodsDespatchedDetails
                    daSQL.Fill([GetDataTableLikeSort])
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                "clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & eX.Message, eX)
        End Try
    End Function

    ' A sort expression may hold only column names, brackets, commas, dots, spaces and ASC/DESC.
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' A missing expression is accepted here without the character scan or the pattern test.
        If strOrderBy Is Nothing Then Return True
        For Each chrValue As Char In strOrderBy
            ' Each character is tested on its own: Char.IsLetterOrDigit also accepts non-ASCII
            ' letters and digits, while a tab, semicolon, quote or hyphen fails at once; for
            ' example "fldQty;X" stops at the ';'. The space is the only blank character allowed.
            If Not (Char.IsLetterOrDigit(chrValue) OrElse "_[], .".IndexOf(chrValue) >= 0) Then Return False
        Next
        ' The expression must also be a comma-separated list of column names, each optionally
        ' followed by ASC or DESC, so no further word can follow a name.
        Return System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern)
    End Function

#End Region

End Class
