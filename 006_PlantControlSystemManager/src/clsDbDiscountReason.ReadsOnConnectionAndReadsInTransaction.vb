' Reads rows of the DiscountReason table into the dataset, table and row classes
' clsDsDiscountReason, clsDtDiscountReason and clsDrDiscountReason, either on a bare connection or
' inside a caller-supplied transaction. Every method selects the same three columns and differs
' only in how the WHERE and ORDER BY parts are formed: a fixed key match, equality or LIKE terms
' built from the names of caller SqlParameters, or a caller-supplied sort list checked by a
' regular expression. The parameter-based methods turn each parameter name into a column name, so
' callers must name parameters '@' plus an existing column. The methods share no state; each
' creates and disposes its own command and adapter, and every failure except a thread abort comes
' back as an ApplicationException wrapping the original error.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbDiscountReason


    ''' <summary>
    ''' GetRecord, uses primary key columns, select operator is always '='
    ''' </summary>
    ''' <param name="scConnection">SQL connection</param>
    ''' <param name="lngfldDiscountResonID">SQL TYPE is bigint</param>
    ''' <returns>Returns an instance of clsDsDiscountReason</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal lngfldDiscountResonID As Long) _
                                              As clsDsDiscountReason

        ' This overload gives the command no transaction, so if scConnection has a pending local
        ' transaction ADO.NET refuses to run the command, and that error reaches the caller
        ' wrapped by the general handler below.
        Try
            ' The key comparison is fixed in the constant and only its value is bound. A key with
            ' no matching record yields a dataset whose DiscountReason table is empty, not an
            ' error and not Nothing.
            Const strSQL As String = _
                      "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] " & _
                      "FROM [DiscountReason] " & _
                      "WHERE [fldDiscountResonID] = @fldDiscountResonID"

            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                ' Timeout is in seconds; a query running past 30 seconds fails and is reported
                ' through the general handler.
                sqlCmd.CommandTimeout = 30
                'Primary Key [bigint]
                sqlCmd.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)

                ' Fill opens the connection if it is closed and closes it again afterwards; an
                ' already open connection is left open.
                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetRecord = New clsDsDiscountReason()
                    ' The table name maps the result into the dataset's DiscountReason table, so
                    ' callers read the rows from there, e.g. key 7 gives the rows whose
                    ' fldDiscountResonID is 7.
                    sdaAdapter.Fill(GetRecord, "DiscountReason")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged so that the general handler does not turn them
            ' into an ApplicationException.
            Throw
        Catch ex As System.Exception
            'Unexpected error
            Throw New System.ApplicationException("clsDbDiscountReason.GetRecord: Error retrieving data from table ""DiscountReason"": " & ex.Message(), ex)
        End Try

    End Function

    ''' <summary>
    ''' GetRecord, uses primary key columns, select operator is always '='
    ''' </summary>
    ''' <param name="scConnection">SQL connection</param>
    ''' <param name="aspParams">AndAlso (new SqlParameter("ParamName", ParamValue))</param>
    ''' <returns>Returns an instance of clsDsDiscountReason</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal ParamArray aspParams() As SqlParameter) _
                                              As clsDsDiscountReason

        ' An empty ParamArray produces no WHERE clause, so the whole table is returned. Passing
        ' Nothing instead of an array makes the For Each fail, and that is reported as an
        ' ApplicationException.
        Try
            Dim strSQL As String
            ' Holds one 'column = @name' term per parameter, in the order the caller passed them.
            Dim alCriteria As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = _
                 "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] " & _
                 "FROM [DiscountReason]"

            For Each sqlParam In aspParams
                ' The name check runs before any SQL is sent. Its ApplicationException is itself
                ' caught by the general handler and rethrown wrapped, with the method label
                ' prefixed to the text.
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name to form the column, e.g.
                ' '@fldDiscountResonActive' becomes '[fldDiscountResonActive] =
                ' @fldDiscountResonActive'. A name that is not a DiscountReason column therefore
                ' fails on the server, not here.
                alCriteria.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
            Next sqlParam

            If alCriteria.Count > 0 Then
                ' Terms are joined with AND, so every condition must hold, e.g. two parameters
                ' give 'WHERE [fldDiscountResonID] = @fldDiscountResonID AND
                ' [fldDiscountResonActive] = @fldDiscountResonActive'.
                strSQL = strSQL & " WHERE " & Join(alCriteria.ToArray(), " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 30
                ' The caller's parameter objects are attached directly, so the placeholders built
                ' above are bound by name to the values in aspParams.
                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetRecord = New clsDsDiscountReason()
                    ' Matching rows land in the dataset's DiscountReason table; when nothing
                    ' matches, that table is simply empty.
                    sdaAdapter.Fill(GetRecord, "DiscountReason")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            'Unexpected error
            Throw New System.ApplicationException("clsDbDiscountReason.GetRecord: Error retrieving data from table ""DiscountReason"": " & ex.Message(), ex)
        End Try

    End Function

    ''' <summary>
    ''' GetRecordLike, uses no primary key columns, select operator is always 'LIKE'
    ''' </summary>
    ''' <param name="scConnection">SQL connection</param>
    ''' <param name="aspParams">AndAlso (new SqlParameter("ParamName", ParamValue))</param>
    ''' <returns>Returns an instance of clsDsDiscountReason</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                                                   ByVal ParamArray aspParams() As SqlParameter) _
                                                  As clsDsDiscountReason

        ' Builds its query the same way as the ParamArray GetRecord, except that String-valued
        ' parameters are compared with LIKE instead of '='.
        Try
            Dim strSQL As String
            Dim alCriteria As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = _
                 "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] " & _
                 "FROM [DiscountReason]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                'LIKE statement compares strings, all other are compared with string equivalency
                If TypeOf (sqlParam.Value) Is String Then
                    ' A String value makes the term a LIKE match, so SQL wildcards in the value
                    ' act as a pattern, e.g. '@fldDiscountResonDescription' with 'Dam%' selects
                    ' descriptions starting with 'Dam'. A value with no wildcard behaves much like
                    ' equality.
                    alCriteria.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' Any other value type, such as a Long key or a Boolean flag, falls back to
                    ' '='. A DBNull value also takes this branch, and under SQL Server's default
                    ' ANSI_NULLS setting '= NULL' matches no rows.
                    alCriteria.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
                End If
            Next sqlParam

            If alCriteria.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(alCriteria.ToArray(), " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSQL, scConnection)
                sqlCmd.CommandTimeout = 30
                ' Every placeholder written into the WHERE text needs its parameter here; a
                ' placeholder with no bound parameter fails on the server.
                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetRecordLike = New clsDsDiscountReason()
                    ' Results go into the dataset's DiscountReason table, as in GetRecord.
                    sdaAdapter.Fill(GetRecordLike, "DiscountReason")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            'Unexpected error
            Throw New System.ApplicationException("clsDbDiscountReason.GetRecord: Error retrieving data from table ""DiscountReason"": " & ex.Message(), ex)
        End Try

    End Function

    ''' <summary>
    ''' GetRecord, uses primary key columns, select operator is always '='
    ''' </summary>
    ''' <param name="scConnection">SQL connection</param
    ''' <param name="stTransaction">SQL transactio</param
    ''' <returns>Returns an instance of clsDrDiscountReason or Nothing</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction) _
                                               As clsDrDiscountReason

        ' Starts as Nothing so that an empty result, meaning no row in the table, returns Nothing
        ' instead of a row.
        GetDataRow = Nothing

        Try
            Const strSQL As String = _
                  "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] " & _
                  "FROM [DiscountReason]"

            ' The transaction must belong to scConnection, or executing the command fails. Running
            ' inside it lets the read see rows changed earlier in the same transaction.
            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    ' A fresh typed table receives every DiscountReason row, and only one of them
                    ' is handed back.
                    Using dtTable As New clsDtDiscountReason()
                        sdaAdapter.Fill(dtTable)

                        ' With neither WHERE nor ORDER BY, the server decides which row comes
                        ' first, so when the table holds several rows the one returned is not
                        ' fixed.
                        If dtTable.Rows.Count > 0 Then
                            ' CType throws InvalidCastException if the table's rows are not
                            ' clsDrDiscountReason instances, and the general handler wraps that.
                            GetDataRow = CType(dtTable.Rows(0), clsDrDiscountReason)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            'Unexpected error
            Throw New System.ApplicationException("clsDbDiscountReason.GetDataRow: Error retrieving data from table ""DiscountReason"": " & ex.Message(), ex)
        End Try

    End Function

    ''' <summary>
    ''' GetRecord, uses primary key columns, select operator is always '='
    ''' </summary>
    ''' <param name="scConnection">SQL connection</param>
    ''' <param name="stTransaction">SQL transactio</param
    ''' <param name="aspParams">AndAlso (new SqlParameter("ParamName", ParamValue))</param>
    ''' <returns>Returns an instance of clsDrDiscountReason or Nothing</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlParameter) _
                                               As clsDrDiscountReason

        ' Nothing remains the result when the criteria match no rows.
        GetDataRow = Nothing

        ' Builds the same equality WHERE clause as the ParamArray GetRecord, but runs it inside
        ' the given transaction and keeps only one row.
        Try
            Dim strSQL As String
            Dim alCriteria As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = _
                 "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] " & _
                 "FROM [DiscountReason]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' The column comes from the name with '@' trimmed, e.g. '@fldDiscountResonID' with
                ' value 12 gives '[fldDiscountResonID] = @fldDiscountResonID' bound to 12.
                alCriteria.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
            Next sqlParam

            If alCriteria.Count > 0 Then
                ' With no parameters there is no WHERE, so this returns the first row of the whole
                ' table, like the parameterless GetDataRow.
                strSQL = strSQL & " WHERE " & Join(alCriteria.ToArray(), " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    Using dtTable As New clsDtDiscountReason()
                        sdaAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            ' When several rows match, only row 0 is returned and the others are
                            ' dropped.
                            GetDataRow = CType(dtTable.Rows(0), clsDrDiscountReason)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            'Unexpected error
            Throw New System.ApplicationException("clsDbDiscountReason.GetDataRow: Error retrieving data from table ""DiscountReason"": " & ex.Message(), ex)
        End Try

    End Function

    ''' <summary>
    ''' GetRecordLike, uses no primary key columns, select operator is always 'Like'
    ''' </summary>
    ''' <param name="scConnection">SQL connection</param>
    ''' <param name="stTransaction">SQL transactio</param
    ''' <param name="aspParams">AndAlso (new SqlParameter("ParamName", ParamValue))</param>
    ''' <returns>Returns an instance of clsDrDiscountReason or Nothing</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                                    ByVal ParamArray aspParams() As SqlParameter) _
                                               As clsDrDiscountReason

        ' Nothing is kept as the result when no row matches the terms.
        GetDataRowLike = Nothing

        ' Combines the LIKE and equality terms of GetRecordLike with the single-row result of
        ' GetDataRow.
        Try
            Dim strSQL As String
            Dim alCriteria As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = _
                 "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] " & _
                 "FROM [DiscountReason]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                'LIKE statement compares strings, all other are compared with string equivalency
                If TypeOf (sqlParam.Value) Is String Then
                    ' String values become LIKE terms, so a pattern such as '%damage%' can match
                    ' several rows; only the first of them is returned below.
                    alCriteria.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' Non-string values, such as a Long key, still use '='.
                    alCriteria.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
                End If
            Next sqlParam

            If alCriteria.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(alCriteria.ToArray(), " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    Using dtTable As New clsDtDiscountReason()
                        sdaAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            ' No ORDER BY is added, so when several rows match, the row returned
                            ' is whichever the server sends first.
                            GetDataRowLike = CType(dtTable.Rows(0), clsDrDiscountReason)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            'Unexpected error
            Throw New System.ApplicationException("clsDbDiscountReason.GetDataRow: Error retrieving data from table ""DiscountReason"": " & ex.Message(), ex)
        End Try

    End Function

    ''' <summary>
    ''' GetRecord, uses primary key columns, select operator is always '='
    ''' </summary>
    ''' <param name="scConnection">SQL connection</param
    ''' <param name="stTransaction">SQL transactio</param>
    ''' <param name="lngfldDiscountResonID">SQL TYPE is bigint</param>
    ''' <returns>Returns an instance of clsDrDiscountReason or Nothing</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction, _
                                                ByVal lngfldDiscountResonID As Long) _
                                               As clsDrDiscountReason

        ' Nothing signals that no row has the given key.
        GetDataRow = Nothing

        Try
            ' The key value is bound as a parameter, so the statement text is the same for every
            ' key.
            Const strSQL As String = _
                  "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] " & _
                  "FROM [DiscountReason] " & _
                  "WHERE [fldDiscountResonID] = @fldDiscountResonID"

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                'Primary Key [bigint]
                sqlCmd.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    Using dtTable As New clsDtDiscountReason()
                        sdaAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            ' For a key such as 7 with a matching record, the first row carrying
                            ' that key is returned; otherwise the result stays Nothing.
                            GetDataRow = CType(dtTable.Rows(0), clsDrDiscountReason)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            'Unexpected error
            Throw New System.ApplicationException("clsDbDiscountReason.GetDataRow: Error retrieving data from table ""DiscountReason"": " & ex.Message(), ex)
        End Try

    End Function

    ''' <summary>
    ''' GetRecord, uses primary key columns, select operator is always '='
    ''' </summary>
    ''' <param name="scConnection">SQL connection</param
    ''' <param name="stTransaction">SQL transactio</param
    ''' <returns>Returns an instance of clsDtDiscountReason</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                                  ByVal stTransaction As SqlClient.SqlTransaction) _
                                                 As clsDtDiscountReason

        ' Returns every DiscountReason row in a new typed table inside the given transaction. On
        ' success the result is never Nothing: an empty table means the table has no rows.
        Try
            Const strSQL As String = _
                  "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] " & _
                  "FROM [DiscountReason]"

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    ' The table is created inside the adapter block but is not disposed, because
                    ' it is returned to the caller.
                    GetDataTable = New clsDtDiscountReason()
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            'Unexpected error
            Throw New System.ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " & ex.Message(), ex)
        End Try

    End Function

    ''' <summary>
    ''' GetRecord, uses primary key columns, select operator is always '='
    ''' </summary>
    ''' <param name="scConnection">SQL connection</param
    ''' <param name="stTransaction">SQL transactio</param
    ''' <returns>Returns an instance of clsDtDiscountReason</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                      ByVal scConnection As SqlClient.SqlConnection, _
                                                      ByVal stTransaction As SqlClient.SqlTransaction) _
                                                     As clsDtDiscountReason

        ' Validation comes first, so unacceptable sort text throws before any command is built;
        ' that ApplicationException is then wrapped by the general handler below.
        Try
            ' The pattern accepts one or more comma-separated sort items, case-insensitive. Each
            ' item is a word-character name with optional brackets, an optional 'prefix.'
            ' qualifier, and optional ASC or DESC. '[fldDiscountResonDescription] desc,
            ' fldDiscountResonID' passes. An empty string fails, as does text with parentheses,
            ' quotes, semicolons or a space inside a name. Nothing makes Regex.IsMatch throw.
            If Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' The sort text is appended as written, so the regex above is the only check on it;
            ' whether the named columns exist is settled by the server.
            Dim strSQL As String = _
                  "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] " & _
                  "FROM [DiscountReason] " & _
                  "ORDER BY " & strOrderBy

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataTableSort = New clsDtDiscountReason()
                    ' All rows come back in the requested order in a new typed table owned by the
                    ' caller.
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            'Unexpected error
            Throw New System.ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " & ex.Message(), ex)
        End Try

    End Function

    ''' <summary>
    ''' GetRecord, uses primary key columns, select operator is always '='
    ''' </summary>
    ''' <param name="scConnection">SQL connection</param
    ''' <param name="stTransaction">SQL transactio</param
    ''' <param name="aspParams">AndAlso (new SqlParameter("ParamName", ParamValue))</param>
    ''' <returns>Returns an instance of clsDtDiscountReason</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                                  ByVal stTransaction As SqlClient.SqlTransaction, _
                                                  ByVal ParamArray aspParams() As SqlParameter) _
                                                 As clsDtDiscountReason

        ' Applies the equality filter built from the caller's parameters and returns every
        ' matching row as a typed table, rather than a single row or a dataset.
        Try
            Dim strSQL As String
            Dim alCriteria As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = _
                 "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] " & _
                 "FROM [DiscountReason]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' Each parameter adds one '=' term; the name with its '@' trimmed must be a
                ' DiscountReason column.
                alCriteria.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
            Next sqlParam

            If alCriteria.Count > 0 Then
                ' An empty aspParams gives the same result as the parameterless GetDataTable:
                ' every row.
                strSQL = strSQL & " WHERE " & Join(alCriteria.ToArray(), " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                ' The parameters are attached so that each placeholder in the WHERE text has a
                ' value.
                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataTable = New clsDtDiscountReason()
                    ' Every matching row is kept, in server order, since no ORDER BY is added.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            'Unexpected error
            Throw New System.ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " & ex.Message(), ex)
        End Try

    End Function

    ''' <summary>
    ''' GetRecord, uses primary key columns, select operator is always '='
    ''' </summary>
    ''' <param name="scConnection">SQL connection</param
    ''' <param name="stTransaction">SQL transactio</param
    ''' <param name="aspParams">AndAlso (new SqlParameter("ParamName", ParamValue))</param>
    ''' <returns>Returns an instance of clsDtDiscountReason</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                      ByVal scConnection As SqlClient.SqlConnection, _
                                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                                      ByVal ParamArray aspParams() As SqlParameter) _
                                                     As clsDtDiscountReason

        ' Builds the WHERE clause first and checks the sort text afterwards, so a bad parameter
        ' name is reported before a bad ORDER BY.
        Try
            Dim strSQL As String
            Dim alCriteria As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = _
                 "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] " & _
                 "FROM [DiscountReason]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                alCriteria.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
            Next sqlParam

            If alCriteria.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(alCriteria.ToArray(), " AND ")
            End If

            ' Uses the same sort-list pattern as the other Sort methods, e.g.
            ' 'fldDiscountResonActive DESC' passes and '(fldDiscountResonActive)' fails.
            If Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' ORDER BY must follow WHERE in the statement, which is why it is appended only after
            ' the terms are joined.
            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                ' These are the same parameter objects whose names produced the WHERE terms, so
                ' names and placeholders always agree.
                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataTableSort = New clsDtDiscountReason()
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            'Unexpected error
            Throw New System.ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " & ex.Message(), ex)
        End Try

    End Function

    ''' <summary>
    ''' GetRecordLike, uses no primary key columns, select operator is always 'Like'
    ''' </summary>
    ''' <param name="scConnection">SQL connection</param
    ''' <param name="stTransaction">SQL transactio</param
    ''' <param name="aspParams">AndAlso (new SqlParameter("ParamName", ParamValue))</param>
    ''' <returns>Returns an instance of clsDtDiscountReason</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
                                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                                      ByVal ParamArray aspParams() As SqlParameter) _
                                                     As clsDtDiscountReason

        ' Uses LIKE and equality terms as in GetRecordLike and returns all matching rows in a
        ' typed table.
        Try
            Dim strSQL As String
            Dim alCriteria As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = _
                 "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] " & _
                 "FROM [DiscountReason]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                'LIKE statement compares strings, all other are compared with string equivalency
                If TypeOf (sqlParam.Value) Is String Then
                    ' For example '@fldDiscountResonDescription' with '%loss%' gives
                    ' '[fldDiscountResonDescription] LIKE @fldDiscountResonDescription'. A string
                    ' with no wildcards is still compared with LIKE, so any '_' or '%' inside it
                    ' keeps its pattern meaning.
                    alCriteria.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' Non-string values, including numbers and Booleans, are matched exactly with
                    ' '='.
                    alCriteria.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
                End If
            Next sqlParam

            If alCriteria.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(alCriteria.ToArray(), " AND ")
            End If

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataTableLike = New clsDtDiscountReason()
                    ' Every match is kept, so a broad pattern such as '%' returns all rows whose
                    ' value in that column is not NULL.
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            'Unexpected error
            Throw New System.ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " & ex.Message(), ex)
        End Try

    End Function

    ''' <summary>
    ''' GetRecordLike, uses no primary key columns, select operator is always 'Like'
    ''' </summary>
    ''' <param name="scConnection">SQL connection</param
    ''' <param name="stTransaction">SQL transactio</param
    ''' <param name="aspParams">AndAlso (new SqlParameter("ParamName", ParamValue))</param>
    ''' <returns>Returns an instance of clsDtDiscountReason</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                          ByVal scConnection As SqlClient.SqlConnection, _
                                                          ByVal stTransaction As SqlClient.SqlTransaction, _
                                                          ByVal ParamArray aspParams() As SqlParameter) _
                                                         As clsDtDiscountReason

        ' Combines LIKE terms with a checked sort list: the terms are built first, then the ORDER
        ' BY text is checked, then the query runs.
        Try
            Dim strSQL As String
            Dim alCriteria As New List(Of String)
            Dim sqlParam As SqlParameter

            strSQL = _
                 "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] " & _
                 "FROM [DiscountReason]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                'LIKE statement compares strings, all other are compared with string equivalency
                If TypeOf (sqlParam.Value) Is String Then
                    alCriteria.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParam.ParameterName)
                Else
                    alCriteria.Add("[" & sqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParam.ParameterName)
                End If
            Next sqlParam

            If alCriteria.Count > 0 Then
                ' Terms are joined with AND, so a row must satisfy every pattern and every
                ' equality.
                strSQL = strSQL & " WHERE " & Join(alCriteria.ToArray(), " AND ")
            End If

            ' With no parameters the statement becomes 'SELECT ... FROM [DiscountReason] ORDER BY
            ' ...', sorting the whole table.
            If Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                ' The parameters are attached after the full text is composed; the order of
                ' parameters does not matter because they are matched by name.
                sqlCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataTableLikeSort = New clsDtDiscountReason()
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            'Unexpected error
            Throw New System.ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " & ex.Message(), ex)
        End Try

    End Function

    ''' <summary>
    ''' GetRecord, uses primary key columns, select operator is always '='
    ''' </summary>
    ''' <param name="scConnection">SQL connection</param
    ''' <param name="stTransaction">SQL transactio</param>
    ''' <param name="lngfldDiscountResonID">SQL TYPE is bigint</param>
    ''' <returns>Returns an instance of clsDtDiscountReason</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                                  ByVal stTransaction As SqlClient.SqlTransaction, _
                                                  ByVal lngfldDiscountResonID As Long) _
                                                 As clsDtDiscountReason

        ' Key lookup returning a typed table: zero rows when no record has the key, otherwise the
        ' rows with that key, so callers test Rows.Count rather than Nothing.
        Try
            Const strSQL As String = _
                  "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] " & _
                  "FROM [DiscountReason] " & _
                  "WHERE [fldDiscountResonID] = @fldDiscountResonID"

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                'Primary Key [bigint]
                sqlCmd.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataTable = New clsDtDiscountReason()
                    ' The filled table is returned to the caller and is not disposed here.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            'Unexpected error
            Throw New System.ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " & ex.Message(), ex)
        End Try

    End Function

    ''' <summary>
    ''' GetRecord, uses primary key columns, select operator is always '='
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <param name="scConnection">SQL connection</param
    ''' <param name="stTransaction">SQL transactio</param>
    ''' <param name="lngfldDiscountResonID">SQL TYPE is bigint</param>
    ''' <returns>Returns an instance of clsDtDiscountReason</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                      ByVal scConnection As SqlClient.SqlConnection, _
                                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                                      ByVal lngfldDiscountResonID As Long) _
                                                     As clsDtDiscountReason

        ' The sort list is checked before the statement is composed. WHERE is fixed to the key
        ' here, so ORDER BY only orders the rows that share that key.
        Try
            If Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' The space after the placeholder keeps '@fldDiscountResonID' apart from 'ORDER BY';
            ' without it the text would run together into one invalid parameter name.
            Dim strSQL As String = _
                  "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] " & _
                  "FROM [DiscountReason] " & _
                  "WHERE [fldDiscountResonID] = @fldDiscountResonID " & _
                  "ORDER BY " & strOrderBy

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30
                'Primary Key [bigint]
                sqlCmd.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataTableSort = New clsDtDiscountReason()
                    ' Rows matching the key are returned sorted in a new typed table owned by the
                    ' caller.
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            'Unexpected error
            Throw New System.ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " & ex.Message(), ex)
        End Try

    End Function

    ''' <summary>
    ''' GetRecord, uses primary key columns, select operator is always '='
    ''' </summary>
    ''' <param name="scConnection">SQL connection</param
    ''' <param name="stTransaction">SQL transactio</param
    ''' <returns>Returns an instance of clsDsDiscountReason</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction) _
                                               As clsDsDiscountReason

        ' Loads the whole DiscountReason table into a new typed dataset inside the given
        ' transaction, like the key-based GetRecord but with no filter.
        Try
            Const strSQL As String = _
                  "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] " & _
                  "FROM [DiscountReason]"

            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCmd.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(sqlCmd)
                    GetDataSet = New clsDsDiscountReason()
                    ' Naming the table 'DiscountReason' maps the result onto the dataset's table
                    ' of that name rather than a default 'Table'.
                    sdaAdapter.Fill(GetDataSet, "DiscountReason")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            'Unexpected error
            Throw New System.ApplicationException("clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " & ex.Message(), ex)
        End Try

    End Function

End Class
