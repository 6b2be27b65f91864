' Reads rows of the FreightCompany table over a caller-supplied SqlConnection and returns them as
' a filled dataset, a typed table or a single row. Every method follows one path: build a SELECT
' over the same three columns, optionally add a WHERE from an ID or from SqlParameter objects
' whose names become column names, optionally add an ORDER BY from OrderByTerm, then run a
' SqlDataAdapter Fill into a new result object. The GetRecord methods take no transaction, while
' the GetDataRow and GetDataTable methods bind their commands to the given SqlTransaction. The
' Like methods compare String-valued parameters with LIKE and all others with equality. Every
' failure except a thread abort is rethrown as an ApplicationException that carries the original
' as its inner exception.
Partial Friend NotInheritable Class clsRalbetoDbFreightCompany

#Region " GetRecord "

#Region " GetRecord(SqlConnection) "

        ''' <summary>
        ''' Fills a new dataset with the FreightCompany row whose ID matches, or with no rows when
        ''' none matches. The command is given no transaction, so the caller must not have a local
        ''' transaction pending on this connection; ADO.NET rejects a command whose Transaction does
        ''' not match a pending one.
        ''' </summary>
        Friend Shared Function GetRecord( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal intFreightCompanyID As Integer) _
                    As clsRalbetoDsFreightCompany
            Try
                ' A Const is possible because the text is fixed; the ID reaches the server only as
                ' the @FreightCompanyID parameter value, never as part of the SQL text.
                Const strSQL As String = _
                        "SELECT " & _
                                "[FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] " & _
                        "FROM [FreightCompany] " & _
                        "WHERE [FreightCompanyID] = @FreightCompanyID"

                ' Using disposes the command on every path, including when Fill throws; the
                ' connection stays owned by the caller and is not disposed here.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' CommandTimeout is in seconds; a query still running after 15 seconds fails
                    ' and is then wrapped by the Catch below.
                    scCommand.CommandTimeout = 15

                    ' AddWithValue infers the parameter type from the .NET Integer, and the name
                    ' must match @FreightCompanyID in the SQL text exactly.
                    scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                    Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The dataset is handed to the caller and is not disposed here, unlike the
                        ' command and adapter around it.
                        GetRecord = New clsRalbetoDsFreightCompany()

                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards, but leaves an already open connection open; the rows go into
                        ' the dataset table named "FreightCompany".
                        sdAdapter.Fill(GetRecord, "FreightCompany")
                    End Using
                End Using
            Catch Ex As Threading.ThreadAbortException
                ' Rethrowing the ThreadAbortException as is keeps it from being wrapped in the
                ' ApplicationException below, so an abort still reaches callers as an abort.
                Throw
            Catch Ex As Exception
                ' Other errors, including SQL and timeout errors, are kept as InnerException, and
                ' their message is appended after the method and table name.
                Throw New ApplicationException( _
                        "clsRalbetoDbFreightCompany.GetRecord: Error retrieving data from table ""FreightCompany"": " & Ex.Message, Ex)
            End Try
        End Function

        Friend Shared Function GetRecord( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                    As clsRalbetoDsFreightCompany
            Try
                Dim spParam As SqlClient.SqlParameter
                ' Holds one condition per parameter, in the order the caller passed them; Trim
                ' strips "@" from both ends of the name, so only the column part stays inside the
                ' brackets.
                Dim lstrWhereClause As New List(Of String)
                Dim strSQL As String

                ' Unlike the ID overload this text is a variable, because the WHERE part is
                ' appended at run time.
                strSQL = _
                        "SELECT " & _
                                "[FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] " & _
                        "FROM [FreightCompany]"

                'Load the WHERE clause
                For Each spParam In aspParams
                    'Verify parameter starts with the "@" symbol
                    If Not spParam.ParameterName.StartsWith("@") Then _
                            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                    'Add column=param to WHERE array
                    lstrWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next

                'Add the WHERE clause if one exits
                If lstrWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhereClause.ToArray, " AND ")

                ' The command is built only after the loop, so a name without "@" fails before
                ' anything is sent to the server; that exception is raised inside Try and so is
                ' itself wrapped by the Catch below.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    'Load the WHERE parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' AddRange attached the caller's own SqlParameter objects, the same ones that
                    ' named the WHERE columns, so the names in the text and in the command's
                    ' collection come from one source and line up.
                    Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetRecord = New clsRalbetoDsFreightCompany()

                        ' A filter that matches nothing still returns the dataset, with no
                        ' FreightCompany rows, rather than Nothing.
                        sdAdapter.Fill(GetRecord, "FreightCompany")
                    End Using
                End Using
            Catch Ex As Threading.ThreadAbortException
                Throw
            Catch Ex As Exception
                Throw New ApplicationException( _
                        "clsRalbetoDbFreightCompany.GetRecord: Error retrieving data from table ""FreightCompany"": " & Ex.Message, Ex)
            End Try
        End Function

        Friend Shared Function GetRecordLike( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                    As clsRalbetoDsFreightCompany
            Try
                Dim spParam As SqlClient.SqlParameter
                Dim lstrWhereClause As New List(Of String)
                Dim strSQL As String

                strSQL = _
                        "SELECT " & _
                                "[FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] " & _
                        "FROM [FreightCompany]"

                'Load the WHERE clause
                For Each spParam In aspParams
                    'Verify parameter starts with the "@" symbol
                    If Not spParam.ParameterName.StartsWith("@") Then _
                            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                    'String? Add column LIKE param to WHERE array, otherwise add column=param
                    If TypeOf spParam.Value Is String Then
                        ' The test looks at the runtime type of Value, so Nothing or DBNull.Value
                        ' is not a String and takes the equality branch below.
                        lstrWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Numbers, Booleans and other non-string values get an exact comparison.
                        lstrWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                Next

                'Add the WHERE clause if one exits
                If lstrWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhereClause.ToArray, " AND ")

                ' The WHERE text is complete before the command is created; no ORDER BY is added,
                ' so the row order is whatever the server returns.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15

                    'Load the WHERE parameters
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetRecordLike = New clsRalbetoDsFreightCompany()

                        sdAdapter.Fill(GetRecordLike, "FreightCompany")
                    End Using
                End Using
            Catch Ex As Threading.ThreadAbortException
                Throw
            Catch Ex As Exception
                Throw New ApplicationException( _
                        "clsRalbetoDbFreightCompany.GetRecord: Error retrieving data from table ""FreightCompany"": " & Ex.Message, Ex)
            End Try
        End Function

#End Region

#Region " GetDataRow(SqlConnection, SqlTransaction) "

        ''' <summary>
        ''' Reads the whole FreightCompany table inside the caller's transaction and returns its
        ''' first row, or Nothing when the table is empty. The query has no ORDER BY, so the SQL
        ''' does not fix which row comes first.
        ''' </summary>
        Friend Shared Function GetDataRow( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction) _
                    As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany

            ' Makes the empty-result value explicit: when Fill yields no rows, the If below never
            ' assigns.
            GetDataRow = Nothing

            Try
                Const strSQL As String = _
                        "SELECT " & _
                                "[FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] " & _
                        "FROM [FreightCompany]"

                ' Passing stTransaction enlists the command in the caller's transaction, so it
                ' sees rows that transaction has written but not yet committed; the transaction
                ' must belong to scConnection.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                    scCommand.CommandTimeout = 15

                    Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Rows are loaded into a local typed table rather than a dataset, and only
                        ' the first row is handed back.
                        Using tblLocal As New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany()
                            ' Fill with a DataTable argument fills this table directly; the
                            ' connection open and close rule described at GetRecord applies here
                            ' too.
                            sdAdapter.Fill(tblLocal)

                            'Point to first row
                            If tblLocal.Rows.Count > 0 Then GetDataRow = tblLocal.Rows(0)
                        End Using
                    End Using
                End Using
            Catch Ex As Threading.ThreadAbortException
                Throw
            Catch Ex As Exception
                Throw New ApplicationException( _
                        "clsRalbetoDbFreightCompany.GetDataRow: Error retrieving data from table ""FreightCompany"": " & Ex.Message, Ex)
            End Try
        End Function

        Friend Shared Function GetDataRow( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                    As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany

            GetDataRow = Nothing

            Try
                Dim spParam As SqlClient.SqlParameter
                Dim lstrWhereClause As New List(Of String)
                Dim strSQL As String

                strSQL = _
                        "SELECT " & _
                                "[FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] " & _
                        "FROM [FreightCompany]"

                'Load the WHERE clause
                For Each spParam In aspParams
                    'Verify parameter starts with the "@" symbol
                    If Not spParam.ParameterName.StartsWith("@") Then _
                            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                    'Add column=param to WHERE array
                    lstrWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next

                'Add the WHERE clause if one exits
                If lstrWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhereClause.ToArray, " AND ")

                ' Bound to stTransaction as in the unfiltered overload; passing Nothing for it
                ' runs the command with no transaction.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                    scCommand.CommandTimeout = 15

                    'Load the WHERE parameters
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using tblLocal As New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany()
                            ' With an empty ParamArray there is no WHERE, and the result is the
                            ' same as from GetDataRow(connection, transaction).
                            sdAdapter.Fill(tblLocal)

                            'Point to first row
                            If tblLocal.Rows.Count > 0 Then GetDataRow = tblLocal.Rows(0)
                        End Using
                    End Using
                End Using
            Catch Ex As Threading.ThreadAbortException
                Throw
            Catch Ex As Exception
                Throw New ApplicationException( _
                        "clsRalbetoDbFreightCompany.GetDataRow: Error retrieving data from table ""FreightCompany"": " & Ex.Message, Ex)
            End Try
        End Function

        ''' <summary>
        ''' LIKE variant of the filtered GetDataRow: String values match as patterns, others by
        ''' equality, and the first matching row is returned. A pattern such as "%Freight%" can
        ''' match several companies, and the one returned is the first in the server's result order.
        ''' </summary>
        Friend Shared Function GetDataRowLike( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                    As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany

            GetDataRowLike = Nothing

            Try
                Dim spParam As SqlClient.SqlParameter
                Dim lstrWhereClause As New List(Of String)
                Dim strSQL As String

                strSQL = _
                        "SELECT " & _
                                "[FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] " & _
                        "FROM [FreightCompany]"

                'Load the WHERE clause
                For Each spParam In aspParams
                    'Verify parameter starts with the "@" symbol
                    If Not spParam.ParameterName.StartsWith("@") Then _
                            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                    'String? Add column LIKE param to WHERE array, otherwise add column=param
                    If TypeOf spParam.Value Is String Then
                        ' The value is not escaped, so any "%" or "_" in the caller's text acts as
                        ' a wildcard.
                        lstrWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstrWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                Next

                'Add the WHERE clause if one exits
                If lstrWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhereClause.ToArray, " AND ")

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                    scCommand.CommandTimeout = 15

                    'Load the WHERE parameters
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using tblLocal As New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany()
                            ' When no row matches, GetDataRowLike keeps the Nothing assigned at
                            ' the top.
                            sdAdapter.Fill(tblLocal)

                            'Point to first row
                            If tblLocal.Rows.Count > 0 Then GetDataRowLike = tblLocal.Rows(0)
                        End Using
                    End Using
                End Using
            Catch Ex As Threading.ThreadAbortException
                Throw
            Catch Ex As Exception
                Throw New ApplicationException( _
                        "clsRalbetoDbFreightCompany.GetDataRow: Error retrieving data from table ""FreightCompany"": " & Ex.Message, Ex)
            End Try
        End Function

        ''' <summary>
        ''' Fetches one company by ID inside the caller's transaction, returning Nothing when no row
        ''' has that ID.
        ''' </summary>
        Friend Shared Function GetDataRow( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal intFreightCompanyID As Integer) _
                    As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany

            GetDataRow = Nothing

            Try
                ' The same fixed text as in the ID form of GetRecord, so it can be a Const.
                Const strSQL As String = _
                        "SELECT " & _
                                "[FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] " & _
                        "FROM [FreightCompany] " & _
                        "WHERE [FreightCompanyID] = @FreightCompanyID"

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                    scCommand.CommandTimeout = 15

                    ' The ID is the only input and goes in as a typed parameter, so any Integer,
                    ' including 0 or a negative value, simply yields Nothing when no row has it.
                    scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                    Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using tblLocal As New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany()
                            sdAdapter.Fill(tblLocal)

                            'Point to first row
                            If tblLocal.Rows.Count > 0 Then GetDataRow = tblLocal.Rows(0)
                        End Using
                    End Using
                End Using
            Catch Ex As Threading.ThreadAbortException
                Throw
            Catch Ex As Exception
                Throw New ApplicationException( _
                        "clsRalbetoDbFreightCompany.GetDataRow: Error retrieving data from table ""FreightCompany"": " & Ex.Message, Ex)
            End Try
        End Function

#End Region

#End Region

#Region " GetDataTable "

#Region " GetDataTable(SqlClient.SqlConnection, SqlClient.SqlTransaction) "

        ''' <summary>
        ''' Returns every row of FreightCompany as a new typed table, read inside the caller's
        ''' transaction; an empty table gives an empty result, not Nothing.
        ''' </summary>
        Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction) _
                    As clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany
            Try
                Const strSQL As String = _
                        "SELECT " & _
                                "[FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] " & _
                        "FROM [FreightCompany]"

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                    scCommand.CommandTimeout = 15

                    Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The new table goes to the caller, and unlike the local table in
                        ' GetDataRow it is not disposed here.
                        GetDataTable = New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany()
                        sdAdapter.Fill(GetDataTable)
                    End Using
                End Using
            Catch Ex As Threading.ThreadAbortException
                Throw
            Catch Ex As Exception
                Throw New ApplicationException( _
                        "clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " & Ex.Message, Ex)
            End Try
        End Function

        ''' <summary>
        ''' Whole-table read like GetDataTable, with the text that follows ORDER BY produced by
        ''' OrderByTerm from strOrderBy.
        ''' </summary>
        Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction) _
                    As clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany
            Try
                ' strOrderBy goes into the SQL text as given. It must be a valid ORDER BY list for
                ' these columns, e.g. "[FreightCompanyDescription] DESC".
                Dim strSQL As String = _
                        "SELECT " & _
                                "[FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] " & _
                        "FROM [FreightCompany] " & _
                        "ORDER BY " & OrderByTerm(strOrderBy)

                ' The SQL is a Dim rather than a Const because it includes the result of the
                ' OrderByTerm call, which is not a constant expression.
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                    scCommand.CommandTimeout = 15

                    Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataTableSort = New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany()
                        sdAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
            Catch Ex As Threading.ThreadAbortException
                Throw
            Catch Ex As Exception
                Throw New ApplicationException( _
                        "clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " & Ex.Message, Ex)
            End Try
        End Function

#End Region

#Region " GetDataTable(SqlClient.SqlConnection, SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) "

        Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                    As clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany
            Try
                Dim spParam As SqlClient.SqlParameter
                Dim lstrWhereClause As New List(Of String)
                Dim strSQL As String

                strSQL = _
                        "SELECT " & _
                                "[FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] " & _
                        "FROM [FreightCompany]"

                'Load the WHERE clause
                For Each spParam In aspParams
                    'Verify parameter starts with the "@" symbol
                    If Not spParam.ParameterName.StartsWith("@") Then _
                            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                    'Add column=param to WHERE array
                    lstrWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next

                'Add the WHERE clause if one exits
                If lstrWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhereClause.ToArray, " AND ")

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                    scCommand.CommandTimeout = 15

                    'Load the WHERE parameters
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataTable = New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany()
                        sdAdapter.Fill(GetDataTable)
                    End Using
                End Using
            Catch Ex As Threading.ThreadAbortException
                Throw
            Catch Ex As Exception
                Throw New ApplicationException( _
                        "clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " & Ex.Message, Ex)
            End Try
        End Function

        ''' <summary>
        ''' Adds sorting to the filtered table read; the filter and the ORDER BY are independent, so
        ''' a call with no parameters returns the whole table in sorted order.
        ''' </summary>
        Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                    As clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany
            Try
                Dim spParam As SqlClient.SqlParameter
                Dim lstrWhereClause As New List(Of String)
                Dim strSQL As String

                strSQL = _
                        "SELECT " & _
                                "[FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] " & _
                        "FROM [FreightCompany]"

                'Load the WHERE clause
                For Each spParam In aspParams
                    'Verify parameter starts with the "@" symbol
                    If Not spParam.ParameterName.StartsWith("@") Then _
                            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                    'Add column=param to WHERE array
                    lstrWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next

                'Add the WHERE clause if one exits
                If lstrWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhereClause.ToArray, " AND ")

                ' ORDER BY is appended only after the optional WHERE, because SQL requires it to
                ' follow the WHERE clause, e.g. "WHERE [FreightCompanyActive] =
                ' @FreightCompanyActive ORDER BY " followed by OrderByTerm's result. The leading
                ' space keeps it apart from the text before it.
                strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                    scCommand.CommandTimeout = 15

                    'Load the WHERE parameters
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataTableSort = New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany()
                        sdAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
            Catch Ex As Threading.ThreadAbortException
                Throw
            Catch Ex As Exception
                Throw New ApplicationException( _
                        "clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " & Ex.Message, Ex)
            End Try
        End Function

#End Region

#Region " GetDataTableLike(SqlClient.SqlConnection, SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) "

        ''' <summary>
        ''' LIKE-aware table read: the same clause builder as GetRecordLike, bound to the
        ''' transaction, returning every matching row as a typed table.
        ''' </summary>
        Friend Shared Function GetDataTableLike( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                    As clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany
            Try
                Dim spParam As SqlClient.SqlParameter
                Dim lstrWhereClause As New List(Of String)
                Dim strSQL As String

                strSQL = _
                        "SELECT " & _
                                "[FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] " & _
                        "FROM [FreightCompany]"

                'Load the WHERE clause
                For Each spParam In aspParams
                    'Verify parameter starts with the "@" symbol
                    If Not spParam.ParameterName.StartsWith("@") Then _
                            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                    'String? Add column LIKE param to WHERE array, otherwise add column=param
                    If TypeOf spParam.Value Is String Then
                        ' The type test is made for each parameter, so one call can combine a LIKE
                        ' on the description with an exact match on the active flag.
                        lstrWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstrWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                Next

                'Add the WHERE clause if one exits
                If lstrWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhereClause.ToArray, " AND ")

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                    scCommand.CommandTimeout = 15

                    'Load the WHERE parameters
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataTableLike = New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany()
                        sdAdapter.Fill(GetDataTableLike)
                    End Using
                End Using
            Catch Ex As Threading.ThreadAbortException
                Throw
            Catch Ex As Exception
                Throw New ApplicationException( _
                        "clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " & Ex.Message, Ex)
            End Try
        End Function

        ''' <summary>
        ''' Sorted form of GetDataTableLike, built in the same order: SELECT, then the optional
        ''' WHERE, then ORDER BY.
        ''' </summary>
        Friend Shared Function GetDataTableLikeSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                    As clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany
            Try
                Dim spParam As SqlClient.SqlParameter
                Dim lstrWhereClause As New List(Of String)
                Dim strSQL As String

                strSQL = _
                        "SELECT " & _
                                "[FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] " & _
                        "FROM [FreightCompany]"

                'Load the WHERE clause
                For Each spParam In aspParams
                    'Verify parameter starts with the "@" symbol
                    If Not spParam.ParameterName.StartsWith("@") Then _
                            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                    'String? Add column LIKE param to WHERE array, otherwise add column=param
                    If TypeOf spParam.Value Is String Then
                        lstrWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstrWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                Next

                'Add the WHERE clause if one exits
                If lstrWhereClause.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhereClause.ToArray, " AND ")

                ' Appended even when the WHERE part is absent, in which case the text is the plain
                ' SELECT followed directly by ORDER BY.
                strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                    scCommand.CommandTimeout = 15

                    'Load the WHERE parameters
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataTableLikeSort = New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany()
                        sdAdapter.Fill(GetDataTableLikeSort)
                    End Using
                End Using
            Catch Ex As Threading.ThreadAbortException
                Throw
            Catch Ex As Exception
                Throw New ApplicationException( _
                        "clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " & Ex.Message, Ex)
            End Try
        End Function

#End Region

#Region " GetDataTable(SqlClient.SqlConnection, SqlClient.SqlTransaction, intFreightCompanyID As Integer) "

        ''' <summary>
        ''' Returns the rows with the given ID as a typed table, read inside the caller's
        ''' transaction; nothing here limits the count, so the table holds as many rows as match,
        ''' possibly none.
        ''' </summary>
        Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal intFreightCompanyID As Integer) _
                    As clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany
            Try
                Const strSQL As String = _
                        "SELECT " & _
                                "[FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] " & _
                        "FROM [FreightCompany] " & _
                        "WHERE [FreightCompanyID] = @FreightCompanyID"

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                    scCommand.CommandTimeout = 15
                    ' Added before the adapter is built, so Fill sends the parameter together with
                    ' the query.
                    scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                    Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataTable = New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany()
                        sdAdapter.Fill(GetDataTable)
                    End Using
                End Using
            Catch Ex As Threading.ThreadAbortException
                Throw
            Catch Ex As Exception
                Throw New ApplicationException( _
                        "clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " & Ex.Message, Ex)
            End Try
        End Function

        ''' <summary>
        ''' ID-filtered read with the ORDER BY text from OrderByTerm; the sort only matters when
        ''' more than one row has the ID.
        ''' </summary>
        Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal intFreightCompanyID As Integer) _
                    As clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany
            Try
                ' The space after @FreightCompanyID is needed: without it the text would run on as
                ' "@FreightCompanyIDORDER BY" and fail to parse.
                Dim strSQL As String = _
                        "SELECT " & _
                                "[FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] " & _
                        "FROM [FreightCompany] " & _
                        "WHERE [FreightCompanyID] = @FreightCompanyID " & _
                        "ORDER BY " & OrderByTerm(strOrderBy)

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                    Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataTableSort = New clsRalbetoDbFreightCompany.clsRalbetoDtFreightCompany()
                        sdAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
            Catch Ex As Threading.ThreadAbortException
                Throw
            Catch Ex As Exception
                Throw New ApplicationException( _
                        "clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " & Ex.Message, Ex)
            End Try
        End Function

#End Region

#End Region

End Class
