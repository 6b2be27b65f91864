' Reads the code, description and active-flag columns of the Sex table from SQL Server with
' ADO.NET, and returns them as a filled clsDsSex data set, a clsDtSex table or a single clsDrSex
' row. The data-set readers run on the connection alone, while the row and table readers also
' attach a caller-supplied transaction so they can read inside work that is not yet committed.
' Filters come either from one code value or from a list of SqlParameter objects whose names
' double as column names. The sorted variants first pass the caller's ORDER BY text through
' CheckOrderBy. Each reader rethrows a thread abort untouched and wraps any other failure in an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSex

#Region "GetDataSet"
    ''' <summary>
    ''' Returns every row of the table, unfiltered and in whatever order the server produces; the
    ''' adapter opens a closed connection for the call and closes it again, and leaves an already
    ''' open connection open.
    ''' </summary>
    Friend Shared Function GetDataSet(
          ByVal scConnection As SqlConnection) As clsDsSex

        Try
            Dim strSQL As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            ' The Using blocks dispose the command and adapter once the return value is taken, but
            ' the filled data set is disconnected and stays usable for the caller.
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                ' The limit is in seconds; a query running longer raises a timeout error that the
                ' catch below wraps.
                cmdSelect.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsSex
                    ' Rows go into the table the set holds under the name "Sex", and Fill adds a
                    ' table by that name if the set has none, so the name must match for the typed
                    ' table to receive them.
                    daAdapter.Fill(dsDataSet, "Sex")
                    Return dsDataSet
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' Caught first so an abort passes through with its own type instead of being wrapped;
            ' the runtime would raise it again at the end of any catch anyway.
            Throw

        Catch exExcep As Exception
            ' Any other failure becomes an ApplicationException whose message names the table and
            ' whose InnerException is the original error, so callers catch one type.
            Throw New ApplicationException("clsDbSex.GetDataSet: Error retrieving data from table """ & "Sex" & """: " & exExcep.Message() _
              , exExcep)
        End Try
    End Function

    Friend Shared Function GetDataSetSort(
          ByVal strOrderBy As String _
        , ByVal scConnection As SqlConnection) As clsDsSex

        Try
            ' CheckOrderBy either returns the caller's text unchanged or throws, so only known
            ' column names with an optional ASC or DESC reach the SQL text.
            Dim strSQL As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex] ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsSex
                    daAdapter.Fill(dsDataSet, "Sex")
                    Return dsDataSet
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            ' A sort expression rejected by CheckOrderBy lands here too and is wrapped like any
            ' database error.
            Throw New ApplicationException("clsDbSex.GetDataSet: Error retrieving data from table """ & "Sex" & """: " & exExcep.Message() _
              , exExcep)
        End Try
    End Function

    Friend Shared Function GetDataSet(
          ByVal scConnection As SqlConnection _
        , ByVal ParamArray aspParams() As SqlParameter) As clsDsSex

        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            For Each spParam As SqlParameter In aspParams
                ' The check keeps the placeholder in the SQL text identical to the parameter's
                ' name; a name without @ would put a bare word in the query instead of a
                ' placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim strips @ from both ends of the name, so "@fldSexCode" yields [fldSexCode];
                ' a name that is not a column of the table makes the server reject the query,
                ' which the catch wraps.
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstrWhere.Count > 0 Then
                ' Conditions are joined with AND, so @fldSexCode and @fldSexActive give WHERE
                ' [fldSexCode] = @fldSexCode AND [fldSexActive] = @fldSexActive, and a row must
                ' satisfy every one.
                strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The same SqlParameter objects whose names built the WHERE text are attached
                ' here, so placeholders and values pair up by name and their order in the array
                ' does not matter.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsSex
                    daAdapter.Fill(dsDataSet, "Sex")
                    Return dsDataSet
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet: Error retrieving data from table """ & "Sex" & """: " & exExcep.Message() _
              , exExcep)
        End Try
    End Function

    ''' <summary>
    ''' Applies the same equality filter as the parameter overload of GetDataSet, then a checked
    ''' ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(
          ByVal strOrderBy As String _
        , ByVal scConnection As SqlConnection _
        , ByVal ParamArray aspParams() As SqlParameter) As clsDsSex

        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' ORDER BY is appended only after the optional WHERE clause, because SQL requires that
            ' order.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsSex
                    daAdapter.Fill(dsDataSet, "Sex")
                    Return dsDataSet
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet: Error retrieving data from table """ & "Sex" & """: " & exExcep.Message() _
              , exExcep)
        End Try
    End Function

    Friend Shared Function GetDataSetLike(
          ByVal scConnection As SqlConnection _
        , ByVal ParamArray aspParams() As SqlParameter) As clsDsSex

        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The choice rests on the value's runtime type: a String uses LIKE, while anything
                ' else, including Nothing or DBNull, uses =. A string with no wildcard characters
                ' still goes through LIKE.
                If TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsSex
                    daAdapter.Fill(dsDataSet, "Sex")
                    Return dsDataSet
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet: Error retrieving data from table """ & "Sex" & """: " & exExcep.Message() _
              , exExcep)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filter of GetDataSetLike with the sort of GetDataSetSort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(
          ByVal strOrderBy As String _
        , ByVal scConnection As SqlConnection _
        , ByVal ParamArray aspParams() As SqlParameter) As clsDsSex

        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            ' CheckOrderBy runs after the parameter loop, so a parameter name without @ is
            ' reported before a bad sort expression.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsSex
                    daAdapter.Fill(dsDataSet, "Sex")
                    Return dsDataSet
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet: Error retrieving data from table """ & "Sex" & """: " & exExcep.Message() _
              , exExcep)
        End Try
    End Function

    ''' <summary>
    ''' Looks up by code alone; the value is passed as a parameter rather than spliced into the SQL
    ''' text, and AddWithValue infers the SQL type from the .NET String.
    ''' </summary>
    Friend Shared Function GetDataSet(
          ByVal scConnection As SqlConnection _
        , ByVal strfldSexCode As String) As clsDsSex

        Try
            Dim strSQL As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]" &
                                   " WHERE [fldSexCode] = @fldSexCode"

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' Passing Nothing as the code leaves the parameter without a value, which
                ' SqlClient rejects when the command runs; that error is wrapped by the catch.
                cmdSelect.Parameters.AddWithValue("@fldSexCode", strfldSexCode)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsSex
                    daAdapter.Fill(dsDataSet, "Sex")
                    Return dsDataSet
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet: Error retrieving data from table """ & "Sex" & """: " & exExcep.Message() _
              , exExcep)
        End Try
    End Function

    ''' <summary>
    ''' The sort only changes the result when more than one row has the given code.
    ''' </summary>
    Friend Shared Function GetDataSetSort(
          ByVal strOrderBy As String _
        , ByVal scConnection As SqlConnection _
        , ByVal strfldSexCode As String) As clsDsSex

        Try
            Dim strSQL As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]" &
                                   " WHERE [fldSexCode] = @fldSexCode" &
                                   " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldSexCode", strfldSexCode)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsSex
                    daAdapter.Fill(dsDataSet, "Sex")
                    Return dsDataSet
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbSex.GetDataSet: Error retrieving data from table """ & "Sex" & """: " & exExcep.Message() _
              , exExcep)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as the code overload of GetDataSet and returns the whole data set, not a
    ''' row; an unknown code returns the set with no Sex rows rather than Nothing.
    ''' </summary>
    Friend Shared Function GetRecord(
          ByVal scConnection As SqlConnection _
        , ByVal strfldSexCode As String) As clsDsSex

        Try
            Dim strSQL As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]" &
                                   " WHERE [fldSexCode] = @fldSexCode"

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldSexCode", strfldSexCode)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsSex
                    daAdapter.Fill(dsDataSet, "Sex")
                    Return dsDataSet
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbSex.GetRecord: Error retrieving data from table """ & "Sex" & """: " & exExcep.Message() _
              , exExcep)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same equality filter as the parameter overload of GetDataSet; nothing limits the
    ''' result to one record, so every matching row is returned.
    ''' </summary>
    Friend Shared Function GetRecord(
          ByVal scConnection As SqlConnection _
        , ByVal ParamArray aspParams() As SqlParameter) As clsDsSex

        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsSex
                    daAdapter.Fill(dsDataSet, "Sex")
                    Return dsDataSet
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbSex.GetRecord: Error retrieving data from table """ & "Sex" & """: " & exExcep.Message() _
              , exExcep)
        End Try
    End Function

    ''' <summary>
    ''' Like the parameter overload of GetRecord, but string values are matched with LIKE, so a
    ''' pattern of "%" on a text column matches every row where that column is not NULL.
    ''' </summary>
    Friend Shared Function GetRecordLike(
          ByVal scConnection As SqlConnection _
        , ByVal ParamArray aspParams() As SqlParameter) As clsDsSex

        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsSex
                    daAdapter.Fill(dsDataSet, "Sex")
                    Return dsDataSet
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clsDbSex.GetRecord: Error retrieving data from table """ & "Sex" & """: " & exExcep.Message() _
              , exExcep)
        End Try
    End Function

#End Region

#Region "GetDataRow"
    ''' <summary>
    ''' Runs on the caller's connection inside the caller's transaction and returns only the first
    ''' row fetched, or Nothing when the table is empty. With no ORDER BY, which row comes first is
    ''' left to the server.
    ''' </summary>
    Friend Shared Function GetDataRow(
       ByVal scConnection As SqlConnection _
      , ByVal stTransaction As SqlTransaction) As clsDrSex

        Dim drSex As clsDrSex = Nothing

        Try
            Dim strSQL As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            ' The transaction must belong to this connection. SqlClient refuses to run a command
            ' on a connection with a pending transaction unless the command is enlisted in it.
            ' Nothing is accepted when no transaction is open.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Using dtDataTable As New clsDtSex
                        ' Fill loads every row the query returns, even though only the first is
                        ' kept.
                        daAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            ' If the table's rows are not clsDrSex, the cast throws
                            ' InvalidCastException, which is wrapped below; the row is handed back
                            ' after the Using block has disposed its table.
                            drSex = CType(dtDataTable.Rows(0), clsDrSex)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exException As Exception
            Throw New ApplicationException("clsDbSex.GetDataRow: Error retrieving data from table """ & "Sex" & """: " & _
            exException.Message(), exException)
        End Try

        ' Still Nothing when no row was found, so callers must test for it before use.
        Return drSex
    End Function

    ''' <summary>
    ''' Builds the WHERE clause by the same name-to-column rule as the parameter GetDataSet
    ''' overloads and keeps the first matching row; with no parameters it returns the first row of
    ''' the whole table.
    ''' </summary>
    Friend Shared Function GetDataRow(
          ByVal scConnection As SqlConnection _
        , ByVal stTransaction As SqlTransaction _
        , ParamArray aspParams As SqlParameter()) As clsDrSex

        Dim drSex As clsDrSex = Nothing

        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Using dtDataTable As New clsDtSex
                        daAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            drSex = CType(dtDataTable.Rows(0), clsDrSex)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exException As Exception
            Throw New ApplicationException("clsDbSex.GetDataRow: Error retrieving data from table """ & "Sex" & """: " & _
            exException.Message(), exException)
        End Try

        Return drSex
    End Function

    ''' <summary>
    ''' String parameters become LIKE patterns and all others equalities; when a pattern matches
    ''' several rows, only the first one returned by the server is kept.
    ''' </summary>
    Friend Shared Function GetDataRowLike(
          ByVal scConnection As SqlConnection _
        , ByVal stTransaction As SqlTransaction _
        , ParamArray aspParams As SqlParameter()) As clsDrSex

        Dim drSex As clsDrSex = Nothing

        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Using dtDataTable As New clsDtSex
                        daAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            drSex = CType(dtDataTable.Rows(0), clsDrSex)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exException As Exception
            Throw New ApplicationException("clsDbSex.GetDataRow: Error retrieving data from table """ & "Sex" & """: " & _
            exException.Message(), exException)
        End Try

        Return drSex
    End Function

    ''' <summary>
    ''' Because the read runs inside the caller's transaction, a row inserted or changed earlier in
    ''' that uncommitted transaction is visible here.
    ''' </summary>
    Friend Shared Function GetDataRow(
       ByVal scConnection As SqlConnection _
      , ByVal stTransaction As SqlTransaction _
      , ByVal strfldSexCode As String) As clsDrSex

        Dim drSex As clsDrSex = Nothing

        Try
            Dim strSQL As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]" & _
            " WHERE [fldSexCode] = @fldSexCode"

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldSexCode", strfldSexCode)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Using dtDataTable As New clsDtSex
                        daAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            drSex = CType(dtDataTable.Rows(0), clsDrSex)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exException As Exception
            Throw New ApplicationException("clsDbSex.GetDataRow: Error retrieving data from table """ & "Sex" & """: " & _
            exException.Message(), exException)
        End Try

        ' Nothing here means no row has the given code.
        Return drSex

    End Function

#End Region

#Region "GetDataTable"
    ''' <summary>
    ''' Returns all rows as a typed table read inside the caller's transaction. Unlike in
    ''' GetDataRow, the table is not disposed, so the caller receives it and owns it.
    ''' </summary>
    Friend Shared Function GetDataTable(
       ByVal scConnection As SqlConnection _
      , ByVal stTransaction As SqlTransaction) As clsDtSex

        Try
            Dim strSQL As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex]"

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dtDataTable As New clsDtSex
                    daAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exException As Exception
            Throw New ApplicationException("clsDbSex.GetDataTable: Error retrieving data from table """ & "Sex" & """: " & _
            exException.Message(), exException)
        End Try
    End Function

    ''' <summary>
    ''' The sort text goes through CheckOrderBy before the command is built, so a bad expression
    ''' never reaches the server.
    ''' </summary>
    Friend Shared Function GetDataTableSort(
       ByVal strOrderBy As String _
      , ByVal scConnection As SqlConnection _
      , ByVal stTransaction As SqlTransaction) As clsDtSex

        Try
            Dim strSQL As String = "SELECT [fldSexCode], [fldSexDescription], [fldSexActive] FROM [Sex] ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dtDataTable As New clsDtSex
                    daAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch exException As Exception
            ' An error from CheckOrderBy, raised before the command exists, is wrapped here with
            ' the database failures.
            Throw New ApplicationException("clsDbSex.GetDataTable: Error retrieving data from table """ & "Sex" & """: " & _
            exException.Message(), exException)
        End Try
    End Function

#End Region

#Region "OrderBy"
    'Accepts only a comma separated list of the table's columns, each optionally in brackets and followed by ASC or DESC
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        ' Null or empty input leaves the rows unsorted; any other text must pass every rule below
        ' or the method throws.
        If String.IsNullOrEmpty(strOrderBy) Then
            ' Every caller has already written " ORDER BY " in front of this result, so a constant
            ' expression is needed to keep the statement valid; it gives every row the same key.
            Return "(SELECT NULL)"
        End If

        ' Names are compared ignoring case, so fldsexcode passes and is sent to the server with
        ' the caller's casing.
        Dim astrColumns() As String = {"fldSexCode", "fldSexDescription", "fldSexActive"}

        ' Each comma-separated item is checked on its own. For "fldSexDescription DESC,
        ' [fldSexCode]", the first item has two words, a known column and DESC. The second item, "
        ' [fldSexCode]", has one word, and stripping its brackets leaves a known column. The whole
        ' text is then returned unchanged.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Splitting on spaces and tabs with empty entries dropped makes extra whitespace
            ' harmless, but an empty item, such as the one after a trailing comma or
            ' whitespace-only input, has zero words and fails the length test.
            Dim astrWords() As String = strItem.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' One word is a bare column and two words are a column plus a direction; three or
            ' more, as in "fldSexCode ASC DESC", are rejected.
            Dim blnValid As Boolean = (astrWords.Length = 1 OrElse astrWords.Length = 2)

            If blnValid Then
                Dim strColumn As String = astrWords(0)

                ' Brackets are optional, so "[fldSexCode]" and "fldSexCode" are treated alike;
                ' only a full enclosing pair is stripped, so "[fldSexCode" keeps its bracket and
                ' fails the lookup.
                If strColumn.Length >= 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                    strColumn = strColumn.Substring(1, strColumn.Length - 2)
                End If

                blnValid = astrColumns.Contains(strColumn, StringComparer.OrdinalIgnoreCase)
            End If

            ' The direction word is checked only when present, and only ASC or DESC, in any letter
            ' case, is accepted.
            If blnValid AndAlso astrWords.Length = 2 Then
                blnValid = String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) _
                    OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)
            End If

            If Not blnValid Then
                ' The message repeats the whole expression rather than the failing item, and
                ' callers see it wrapped inside their own ApplicationException.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
        Next

        ' The text is returned exactly as given, brackets, spacing and casing included, since
        ' every word in it has matched one of the fixed lists above.
        Return strOrderBy
    End Function
#End Region


End Class
