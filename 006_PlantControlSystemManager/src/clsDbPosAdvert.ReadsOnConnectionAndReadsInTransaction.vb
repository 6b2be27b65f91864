' Reads rows of the PosAdvert table into typed ADO.NET containers: a DataSet, a DataTable or a
' single DataRow. Every method selects the same six columns. They differ only in the filter, the
' sort, and whether the command joins a transaction from the caller; the GetRecord pair builds its
' command without one. Filtered variants turn each SqlParameter into a WHERE predicate on the
' column of the same name, joined with AND, and the Like variants use LIKE for string values. Any
' failure other than a thread abort is rethrown as an ApplicationException, with a prefixed
' message and the original as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbPosAdvert

#Region " Methods "

#Region " GetRecord (DataSet) "

    ''' <summary>
    ''' Returns a new clsDsPosAdvert whose PosAdvert table holds every row that matches all given
    ''' parameters by equality. With no parameters it holds the whole table. The command gets no
    ''' transaction, so the read runs on the bare connection, outside any transaction the caller may
    ''' have open.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsPosAdvert

        ' Assigned only inside the Using block below. Any failure before that point leaves the
        ' method by an exception, so the Return at the end is reached only after this has been
        ' set.
        Dim dsPosAdvert As clsDsPosAdvert

        Try
            '
            ' Get values for SELECT statement
            '
            Dim strSql As String
            Dim aspParameter As SqlParameter

            Dim astrPredicates As New List(Of String)
            ' The column list is fixed and matches the other reads in this class, so every
            ' container filled here gets the same six columns.
            strSql = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert]"
            ' Each parameter becomes one predicate. For example, @AdvertLength and @AdvertEnabled
            ' yield " WHERE [AdvertLength] = @AdvertLength AND [AdvertEnabled] = @AdvertEnabled".
            For Each aspParameter In aspParams
                ' The column name is derived from the parameter name, so a name without the
                ' leading @ can't be mapped. The exception thrown here is raised inside the Try,
                ' so the catch below wraps it a second time with the method's prefix.
                If (aspParameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                End If
                ' Trim removes @ from both ends of the name, so "@AdvertFileName" becomes
                ' "[AdvertFileName]". Only the name is spliced into the SQL text; the value
                ' travels separately as a parameter.
                astrPredicates.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
            Next aspParameter
            ' When no parameters are passed, the list stays empty and no WHERE clause is added, so
            ' every row is returned.
            If (astrPredicates.Count > 0) Then
                strSql &= " WHERE " & Join(astrPredicates.ToArray, " AND ")
            End If

            '
            ' Create and fill data set and table
            '
            Using scCommand As New SqlCommand(strSql, scConnection)

                ' A query running longer than thirty seconds raises a timeout SqlException, which
                ' the general catch below wraps.
                scCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached, and their names match the
                ' @names spliced into the predicates above.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsPosAdvert = New clsDsPosAdvert()
                    ' Fill opens the connection if it is closed and closes it again afterwards; an
                    ' already open connection is left open. Rows go into the DataSet table named
                    ' PosAdvert, and Fill creates that table if the DataSet has none by that name.
                    sdaAdapter.Fill(dsPosAdvert, "PosAdvert")
                End Using 'sdaAdapter

            End Using 'scCommand

        Catch exThread As Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not reported as a data error by the
            ' general handler below.
            Throw
        Catch ex As Exception
            ' Wraps every other failure, including the missing-@ check above and SQL errors such
            ' as an unknown column name, and keeps the original as InnerException.
            Throw New ApplicationException("clsDbPosAdvert.GetRecord: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

        Return dsPosAdvert

    End Function


    ''' <summary>
    ''' Behaves like GetRecord, except that string-valued parameters are matched with LIKE. The
    ''' caller supplies any wildcards inside the value itself; none are added here.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsPosAdvert

        Dim dsPosAdvert As clsDsPosAdvert

        Try
            '
            ' Get values for SELECT statement
            '
            Dim strSql As String
            Dim aspParameter As SqlParameter

            Dim astrPredicates As New List(Of String)
            strSql = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert]"
            For Each aspParameter In aspParams
                If (aspParameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                End If
                ' The operator is chosen by the runtime type of Value. A String gives LIKE;
                ' anything else, including DBNull or Nothing, gives =. For example,
                ' @AdvertFileName = "A%" yields "[AdvertFileName] LIKE @AdvertFileName", while
                ' @AdvertEnabled = True yields "[AdvertEnabled] = @AdvertEnabled". A string
                ' without wildcards therefore still goes through LIKE.
                If (TypeOf aspParameter.Value Is String) Then
                    astrPredicates.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
                Else
                    astrPredicates.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
                End If
            Next aspParameter
            If (astrPredicates.Count > 0) Then
                strSql &= " WHERE " & Join(astrPredicates.ToArray, " AND ")
            End If

            '
            ' Create and fill data set and table
            '
            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                ' Parameters are attached after the SQL text is complete, so each predicate refers
                ' to a parameter that is present on the command.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsPosAdvert = New clsDsPosAdvert()
                    sdaAdapter.Fill(dsPosAdvert, "PosAdvert")
                End Using 'sdaAdapter

            End Using 'scCommand

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosAdvert.GetRecord: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

        Return dsPosAdvert

    End Function

#End Region

#Region " GetDataRow (DataTable) "

    ''' <summary>
    ''' Reads the whole table within the given transaction and returns only its first row, or
    ''' Nothing if the table is empty. There is no ORDER BY, so the server decides which row comes
    ''' first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDrPosAdvert

        ' Stays Nothing when the query returns no rows, and callers must test for that before
        ' using the row.
        Dim drPosAdvert As clsDrPosAdvert = Nothing

        Try
            '
            ' Get values for SELECT statement
            '
            Dim strSql As String
            strSql = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert]"

            '
            ' Create and fill data set and table
            '
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The table exists only for this call; the caller receives just the first row
                    ' taken from it.
                    Using dtPosAdvert As New clsDtPosAdvert()
                        sdaAdapter.Fill(dtPosAdvert)
                        If (dtPosAdvert.Rows.Count > 0) Then
                            ' The cast requires the table's rows to be clsDrPosAdvert instances.
                            ' Any other row type throws InvalidCastException, which the catch
                            ' wraps in an ApplicationException.
                            drPosAdvert = DirectCast(dtPosAdvert.Rows(0), clsDrPosAdvert)
                        End If
                    End Using 'dtPosAdvert
                End Using 'sdaAdapter

            End Using 'scCommand

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosAdvert.GetDataRow: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

        Return drPosAdvert

    End Function


    ''' <summary>
    ''' Returns the first row that matches all parameters by equality within the transaction, or
    ''' Nothing if none matches. Further matches are dropped without notice. With no parameters it
    ''' behaves like the two-argument overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrPosAdvert

        Dim drPosAdvert As clsDrPosAdvert = Nothing

        Try

#Region " Get values for SELECT statement "

            '
            ' Get values for SELECT statement
            '
            Dim strSql As String
            Dim aspParameter As SqlParameter

            Dim astrPredicates As New List(Of String)
            strSql = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert]"
            ' Builds the predicates the same way GetRecord does. Two parameters produce two
            ' conditions joined by AND, so a row must satisfy both.
            For Each aspParameter In aspParams
                If (aspParameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                End If
                astrPredicates.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
            Next aspParameter
            If (astrPredicates.Count > 0) Then
                strSql &= " WHERE " & Join(astrPredicates.ToArray, " AND ")
            End If

#End Region

            '
            ' Create and fill data set and table
            '
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                ' The transaction passed to the command constructor must belong to scConnection,
                ' or the command fails when it runs.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtPosAdvert As New clsDtPosAdvert()
                        sdaAdapter.Fill(dtPosAdvert)
                        If (dtPosAdvert.Rows.Count > 0) Then
                            ' Only row 0 is kept, even if several rows matched the parameters.
                            drPosAdvert = DirectCast(dtPosAdvert.Rows(0), clsDrPosAdvert)
                        End If
                    End Using 'dtPosAdvert
                End Using 'sdaAdapter

            End Using 'scCommand

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosAdvert.GetDataRow: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

        Return drPosAdvert

    End Function


    ''' <summary>
    ''' Single-row form of the Like search. String parameters use LIKE, so a pattern that matches
    ''' several adverts still returns just the first one the server sends back, and Nothing if none
    ''' match.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrPosAdvert

        Dim drPosAdvert As clsDrPosAdvert = Nothing

        Try

#Region " Get values for SELECT statement "

            '
            ' Get values for SELECT statement
            '
            Dim strSql As String
            Dim aspParameter As SqlParameter

            Dim astrPredicates As New List(Of String)
            strSql = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert]"
            For Each aspParameter In aspParams
                If (aspParameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                End If
                ' Same operator choice as GetRecordLike: a String value gives LIKE, any other
                ' value gives =.
                If (TypeOf aspParameter.Value Is String) Then
                    astrPredicates.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
                Else
                    astrPredicates.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
                End If
            Next aspParameter
            If (astrPredicates.Count > 0) Then
                strSql &= " WHERE " & Join(astrPredicates.ToArray, " AND ")
            End If

#End Region

            '
            ' Create and fill data set and table
            '
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtPosAdvert As New clsDtPosAdvert()
                        sdaAdapter.Fill(dtPosAdvert)
                        If (dtPosAdvert.Rows.Count > 0) Then
                            drPosAdvert = DirectCast(dtPosAdvert.Rows(0), clsDrPosAdvert)
                        End If
                    End Using 'dtPosAdvert
                End Using 'sdaAdapter

            End Using 'scCommand

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosAdvert.GetDataRow: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

        Return drPosAdvert

    End Function


    ''' <summary>
    ''' Looks up one advert by its AdvertGuid within the transaction. Returns Nothing if no row has
    ''' that key.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal guidAdvertGuid As Guid) As clsDrPosAdvert

        Dim drPosAdvert As clsDrPosAdvert = Nothing

        Try
            '
            ' Get values for SELECT statement
            '
            Dim strSql As String
            ' The filter is fixed here, so no parameter names need checking and no CheckOrderBy
            ' call is involved.
            strSql = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert] WHERE [AdvertGuid] = @AdvertGuid"

            '
            ' Create and fill data set and table
            '
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Guid, so the key is sent as
                ' uniqueidentifier.
                scCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtPosAdvert As New clsDtPosAdvert()
                        sdaAdapter.Fill(dtPosAdvert)
                        If (dtPosAdvert.Rows.Count > 0) Then
                            drPosAdvert = DirectCast(dtPosAdvert.Rows(0), clsDrPosAdvert)
                        End If
                    End Using 'dtPosAdvert
                End Using 'sdaAdapter

            End Using 'scCommand

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosAdvert.GetDataRow: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

        Return drPosAdvert

    End Function

#End Region

#Region " GetDataTable (DataTable) "

    ''' <summary>
    ''' Returns every row of the table, read within the transaction, as a new clsDtPosAdvert. An
    ''' empty table gives an empty result, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) As clsDtPosAdvert

        Dim dtPosAdvert As clsDtPosAdvert

        Try
            '
            ' Get values for SELECT statement
            '
            Dim strSql As String
            strSql = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert]"

            '
            ' Create and fill data set and table
            '
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtPosAdvert = New clsDtPosAdvert()
                    ' The table is created fresh just before Fill, so it holds only this query's
                    ' rows.
                    sdaAdapter.Fill(dtPosAdvert)
                End Using 'sdaAdapter

            End Using 'scCommand

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

        Return dtPosAdvert

    End Function


    ''' <summary>
    ''' Works like the two-argument GetDataTable, but the rows are ordered by text the caller
    ''' supplies.
    ''' </summary>
    Friend Shared Function GetDataTableSort(
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDtPosAdvert

        Dim dtPosAdvert As clsDtPosAdvert

        Try
            '
            ' Get values for SELECT statement
            '
            Dim strSql As String
            ' strOrderBy is concatenated into the SQL word for word, and an ORDER BY column can't
            ' be passed as a parameter. It therefore goes through CheckOrderBy before the
            ' statement is built, and anything CheckOrderBy throws is wrapped by the catch below.
            CheckOrderBy(strOrderBy)
            strSql = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert] ORDER BY " & strOrderBy

            '
            ' Create and fill data set and table
            '
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtPosAdvert = New clsDtPosAdvert()
                    sdaAdapter.Fill(dtPosAdvert)
                End Using 'sdaAdapter

            End Using 'scCommand

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

        Return dtPosAdvert

    End Function


    ''' <summary>
    ''' Returns all rows that match every parameter by equality within the transaction. With no
    ''' parameters it returns the whole table, as the two-argument overload does.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtPosAdvert

        Dim dtPosAdvert As clsDtPosAdvert

        Try

#Region " Get values for SELECT statement "

            '
            ' Get values for SELECT statement
            '
            Dim strSql As String
            Dim aspParameter As SqlParameter

            Dim astrPredicates As New List(Of String)
            strSql = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert]"
            ' Each parameter name must start with @ and name a column of PosAdvert, otherwise the
            ' SQL fails when it runs and that error is wrapped.
            For Each aspParameter In aspParams
                If (aspParameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                End If
                astrPredicates.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
            Next aspParameter
            If (astrPredicates.Count > 0) Then
                strSql &= " WHERE " & Join(astrPredicates.ToArray, " AND ")
            End If

#End Region

            '
            ' Create and fill data set and table
            '
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtPosAdvert = New clsDtPosAdvert()
                    sdaAdapter.Fill(dtPosAdvert)
                End Using 'sdaAdapter

            End Using 'scCommand

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

        Return dtPosAdvert

    End Function


    ''' <summary>
    ''' Equality-filtered read with caller-supplied ordering. It combines the predicate building of
    ''' GetDataTable with the ORDER BY handling of GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableSort(
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtPosAdvert

        Dim dtPosAdvert As clsDtPosAdvert

        Try

#Region " Get values for SELECT statement "

            '
            ' Get values for SELECT statement
            '
            Dim strSql As String
            Dim aspParameter As SqlParameter

            Dim astrPredicates As New List(Of String)
            strSql = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert]"
            For Each aspParameter In aspParams
                If (aspParameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                End If
                astrPredicates.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
            Next aspParameter
            If (astrPredicates.Count > 0) Then
                strSql &= " WHERE " & Join(astrPredicates.ToArray, " AND ")
            End If
            ' ORDER BY must follow WHERE in the statement, so it is appended only after the
            ' predicates. The parameter names are checked first, and CheckOrderBy runs only once
            ' they all pass.
            CheckOrderBy(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy

#End Region

            '
            ' Create and fill data set and table
            '
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtPosAdvert = New clsDtPosAdvert()
                    sdaAdapter.Fill(dtPosAdvert)
                End Using 'sdaAdapter

            End Using 'scCommand

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

        Return dtPosAdvert

    End Function


    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtPosAdvert

        Dim dtPosAdvert As clsDtPosAdvert

        Try

#Region " Get values for SELECT statement "

            '
            ' Get values for SELECT statement
            '
            Dim strSql As String
            Dim aspParameter As SqlParameter

            Dim astrPredicates As New List(Of String)
            strSql = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert]"
            For Each aspParameter In aspParams
                If (aspParameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                End If
                ' The type test reads Value at this point, so a parameter whose value is still
                ' Nothing gets = rather than LIKE.
                If (TypeOf aspParameter.Value Is String) Then
                    astrPredicates.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
                Else
                    astrPredicates.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
                End If
            Next aspParameter
            If (astrPredicates.Count > 0) Then
                strSql &= " WHERE " & Join(astrPredicates.ToArray, " AND ")
            End If

#End Region

            '
            ' Create and fill data set and table
            '
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtPosAdvert = New clsDtPosAdvert()
                    sdaAdapter.Fill(dtPosAdvert)
                End Using 'sdaAdapter

            End Using 'scCommand

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

        Return dtPosAdvert

    End Function


    ''' <summary>
    ''' Like search followed by caller-supplied ordering, combining GetDataTableLike with the ORDER
    ''' BY step of the sorted variants.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtPosAdvert

        Dim dtPosAdvert As clsDtPosAdvert

        Try

#Region " Get values for SELECT statement "

            '
            ' Get values for SELECT statement
            '
            Dim strSql As String
            Dim aspParameter As SqlParameter

            Dim astrPredicates As New List(Of String)
            strSql = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert]"
            For Each aspParameter In aspParams
                If (aspParameter.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                End If
                If (TypeOf aspParameter.Value Is String) Then
                    astrPredicates.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
                Else
                    astrPredicates.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
                End If
            Next aspParameter
            If (astrPredicates.Count > 0) Then
                strSql &= " WHERE " & Join(astrPredicates.ToArray, " AND ")
            End If
            ' The order-by text is appended last, after any WHERE clause, and only once
            ' CheckOrderBy has accepted it.
            CheckOrderBy(strOrderBy)
            strSql &= " ORDER BY " & strOrderBy

#End Region

            '
            ' Create and fill data set and table
            '
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtPosAdvert = New clsDtPosAdvert()
                    sdaAdapter.Fill(dtPosAdvert)
                End Using 'sdaAdapter

            End Using 'scCommand

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

        Return dtPosAdvert

    End Function


    ''' <summary>
    ''' Returns a table holding the row with this AdvertGuid, or an empty table when none matches.
    ''' Unlike the Guid form of GetDataRow, it never returns Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal guidAdvertGuid As Guid) As clsDtPosAdvert

        Dim dtPosAdvert As clsDtPosAdvert

        Try
            '
            ' Get values for SELECT statement
            '
            Dim strSql As String
            strSql = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert] WHERE [AdvertGuid] = @AdvertGuid"

            '
            ' Create and fill data set and table
            '
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtPosAdvert = New clsDtPosAdvert()
                    sdaAdapter.Fill(dtPosAdvert)
                End Using 'sdaAdapter

            End Using 'scCommand

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

        Return dtPosAdvert

    End Function


    ''' <summary>
    ''' Same key lookup as the Guid overload of GetDataTable, with caller-supplied ordering. The
    ''' sort only changes the result if more than one row shares the key.
    ''' </summary>
    Friend Shared Function GetDataTableSort(
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal guidAdvertGuid As Guid) As clsDtPosAdvert

        Dim dtPosAdvert As clsDtPosAdvert

        Try
            '
            ' Get values for SELECT statement
            '
            Dim strSql As String
            ' CheckOrderBy runs before the statement is built, because the sort text is spliced
            ' straight into the SQL after the WHERE clause.
            CheckOrderBy(strOrderBy)
            strSql = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert] WHERE [AdvertGuid] = @AdvertGuid ORDER BY " & strOrderBy

            '
            ' Create and fill data set and table
            '
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                ' The key value travels as a parameter. Only the order-by text is spliced into the
                ' SQL.
                scCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtPosAdvert = New clsDtPosAdvert()
                    sdaAdapter.Fill(dtPosAdvert)
                End Using 'sdaAdapter

            End Using 'scCommand

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosAdvert.GetDataTable: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

        Return dtPosAdvert

    End Function

#End Region

#Region " GetDataSet (DataSet) "

    ''' <summary>
    ''' Returns a new clsDsPosAdvert whose PosAdvert table holds the whole table, read within the
    ''' transaction. It is the transactional counterpart of calling GetRecord with no parameters.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDsPosAdvert

        Dim dsPosAdvert As clsDsPosAdvert

        Try
            '
            ' Get values for SELECT statement
            '
            Dim strSql As String
            strSql = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName], [AdvertEnabled] FROM [PosAdvert]"

            '
            ' Create and fill data set and table
            '
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsPosAdvert = New clsDsPosAdvert()
                    ' The table name passed to Fill directs the rows into the DataSet table named
                    ' PosAdvert instead of a default table name.
                    sdaAdapter.Fill(dsPosAdvert, "PosAdvert")
                End Using 'sdaAdapter

            End Using 'scCommand

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosAdvert.GetDataSet: Error retrieving data from table ""PosAdvert"": " & ex.Message, ex)
        End Try

        ' Reached only after a successful Fill, so the DataSet returned is never Nothing.
        Return dsPosAdvert

    End Function

#End Region

#Region " Sort expression check "

#End Region

#End Region

End Class
