' Reads rows of the DryGoods table into the typed containers clsDsDryGoods, clsDtDryGoods and
' clsDrDryGoods. Rows can be filtered by the code key, by equality on named SqlParameters, or by
' LIKE for string-valued parameters. Every query selects the same ten columns, and the sorted
' variants pass the caller's order text through GetOrderByClause, which rebuilds it from a fixed
' column list before it is joined into the SQL. The DataSet methods open and close their own
' connection from modGlobals.Connection.PcsConnectionString, while the DataRow and DataTable
' methods run on a connection the caller owns. Every other failure except ThreadAbortException is
' rethrown as an ApplicationException that wraps the original.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDryGoods

    ''' <summary>
    ''' Turns a caller's comma-separated sort text into an ORDER BY list that can name only the ten
    ''' DryGoods columns and the ASC or DESC keywords, so no other input text reaches the SQL. Each
    ''' term is checked and rebuilt in turn, and the first bad term throws ArgumentException.
    ''' Callers run this inside their Try, so their own callers receive it wrapped in
    ''' ApplicationException. A Nothing argument throws NullReferenceException at Split. Example:
    ''' "fldDryGoodPrice desc, [FLDSUPPLIERCODE]" becomes "[fldDryGoodPrice] DESC,
    ''' [fldSupplierCode]".
    ''' </summary>
    Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String

        ' The allowed sort columns, spelled exactly as in the SELECT lists below. A column added
        ' to the queries must also be added here before callers can sort on it. Matched names are
        ' emitted from this array rather than from the input, so the output always uses these
        ' spellings and this casing.
        Dim astrColumns() As String = {"fldDryGoodCode", "fldDryGoodDescription", "fldDryGoodPrice", "fldDryGoodLevel", _
                                       "fldDryGoodMinLevel", "fldDryGoodReorderLevel", "fldDryGoodActive", "fldUnitMeasure", _
                                       "fldSupplierCode", "fldDryGoodReadLEvel"}
        ' Holds the rebuilt terms in the caller's order. The order matters because SQL sorts by
        ' the first term and uses later terms only to break ties.
        Dim lstrTerms As New List(Of String)

        ' A trailing or doubled comma, or an empty input string, yields an empty term. That term
        ' fails the length check below instead of being skipped.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Splitting on spaces and tabs with empty entries removed lets "fldDryGoodLevel
            ' DESC" or a tab-separated pair parse as exactly two parts. A term of three or more
            ' words, such as "fldDryGoodLevel DESC NULLS", is rejected.
            Dim astrParts() As String = strTerm.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Zero parts means an empty term, and more than two means extra words. Either case
            ' fails the whole call, so a partly validated clause is never returned.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New System.ArgumentException("Invalid ORDER BY term: " & strTerm)
            End If

            ' Removes any leading '[' and trailing ']' so that both fldDryGoodCode and
            ' [fldDryGoodCode] are accepted. The brackets are added back from the matched name.
            Dim strColumn As String = astrParts(0).TrimStart("["c).TrimEnd("]"c)
            Dim strMatch As String = Nothing
            For Each strKnown As String In astrColumns
                ' Ordinal case-insensitive comparison accepts "FLDDRYGOODCODE" but still requires
                ' the exact letters, with no culture-specific folding.
                If String.Equals(strKnown, strColumn, StringComparison.OrdinalIgnoreCase) Then
                    strMatch = strKnown
                    Exit For
                End If
            Next
            If strMatch Is Nothing Then
                Throw New System.ArgumentException("Invalid ORDER BY column: " & astrParts(0))
            End If

            ' Only names taken from the array are placed inside these brackets, never the caller's
            ' text.
            Dim strClause As String = "[" & strMatch & "]"
            If astrParts.Length = 2 Then
                ' The direction is compared in upper case, so "desc" and "Desc" pass, and it is
                ' emitted upper-cased. A term with no second part gets no direction, and SQL
                ' Server then sorts that column ascending.
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
                    Throw New System.ArgumentException("Invalid ORDER BY direction: " & astrParts(1))
                End If
                strClause &= " " & strDirection
            End If

            lstrTerms.Add(strClause)
        Next

        ' Terms are joined with ", ", so a single term produces no comma. The result is never
        ' empty, because an empty term has already thrown above.
        Return String.Join(", ", lstrTerms.ToArray())

    End Function

#Region "GetDataSetMethods"

    ''' <summary>
    '''  Executes SQL statement to return records from table "DryGoods", and store them in a DataSet.
    ''' </summary>
    ''' <returns>
    '''   DataSet containing records retrieved.
    ''' </returns>
    ''' <seealso cref="modGlobals.Connection.PcsConnectionString"></seealso>
    ''' <seealso cref="clsDsDryGoods"></seealso>
    ''' <exception cref="ApplicationException">Thrown when error occurs calling method.</exception>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal strfldDryGoodCode As String) As clsDsDryGoods

        Try

            Dim strSqlCommand As String

            ' The code filter is bound as a parameter, while the ORDER BY text comes from
            ' GetOrderByClause. That call runs here, while the string is built and before any
            ' connection is opened, so a bad sort term throws without touching the database.
            strSqlCommand = "SELECT " _
                          & "[fldDryGoodCode], " _
                          & "[fldDryGoodDescription], " _
                          & "[fldDryGoodPrice], " _
                          & "[fldDryGoodLevel], " _
                          & "[fldDryGoodMinLevel], " _
                          & "[fldDryGoodReorderLevel], " _
                          & "[fldDryGoodActive], " _
                          & "[fldUnitMeasure], " _
                          & "[fldSupplierCode], " _
                          & "[fldDryGoodReadLEvel] " _
                          & "FROM [DryGoods]" _
                          & " WHERE [fldDryGoodCode] = @fldDryGoodCode" _
                          & " ORDER BY " & GetOrderByClause(strOrderBy)

            ' This method owns its connection. The connection is created from the shared
            ' connection string, opened here, and disposed at End Using even when Fill throws.
            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                    scCommand.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the .NET value, so a String is sent as
                    ' nvarchar. If the code is Nothing, SqlClient reports the parameter as not
                    ' supplied when the command runs, and that error is wrapped below.
                    scCommand.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Dim dsData As New clsDsDryGoods()

                        ' Fills the table named "DryGoods" in the typed DataSet. A code that
                        ' matches nothing leaves the table empty rather than throwing. Because the
                        ' connection is already open, Fill leaves it open for the Close that
                        ' follows.
                        sdaAdapter.Fill(dsData, "DryGoods")

                        GetDataSetSort = dsData

                    End Using

                End Using

                ' The DataSet was assigned to the function name above, so the result survives
                ' leaving the Using scopes.
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged, ahead of the general Catch, so a thread abort is not wrapped as
            ' an ApplicationException.
            Throw
        Catch ex As Exception

            ' Any other failure, including an invalid sort term from GetOrderByClause, is wrapped
            ' with the inner exception kept. The original message and stack trace therefore stay
            ' reachable.
            Throw New System.ApplicationException("clsDbDryGoods.GetDataSet: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)

        End Try

    End Function


    ''' <summary>
    '''  Executes SQL statement to return records from table "DryGoods", and store them in a DataSet.
    ''' </summary>
    ''' <returns>
    '''   DataSet containing records retrieved.
    ''' </returns>
    ''' <seealso cref="modGlobals.Connection.PcsConnectionString"></seealso>
    ''' <seealso cref="clsDsDryGoods"></seealso>
    ''' <exception cref="ApplicationException">Thrown when error occurs calling method.</exception>
    Friend Shared Function GetRecord(ByVal strfldDryGoodCode As String) As clsDsDryGoods

        Try

            '** Define SQL statement for WHERE clause. (Primary Key)
            Dim strSqlCommand As String

            ' This is the same query as GetDataSetSort but without ORDER BY, so the rows come back
            ' in whatever order the server produces.
            strSqlCommand = "SELECT " _
                          & "[fldDryGoodCode], " _
                          & "[fldDryGoodDescription], " _
                          & "[fldDryGoodPrice], " _
                          & "[fldDryGoodLevel], " _
                          & "[fldDryGoodMinLevel], " _
                          & "[fldDryGoodReorderLevel], " _
                          & "[fldDryGoodActive], " _
                          & "[fldUnitMeasure], " _
                          & "[fldSupplierCode], " _
                          & "[fldDryGoodReadLEvel] " _
                          & "FROM [DryGoods]" _
                          & " WHERE [fldDryGoodCode] = @fldDryGoodCode"
            ' Like the other DataSet methods, this one opens its own connection instead of taking
            ' one from the caller.
            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Dim dsData As New clsDsDryGoods()

                        ' An unmatched code yields a DataSet whose DryGoods table has zero rows.
                        ' Callers must check the row count, because the result itself is never
                        ' Nothing.
                        sdaAdapter.Fill(dsData, "DryGoods")

                        GetRecord = dsData

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New System.ApplicationException("clsDbDryGoods.GetRecord: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    '''  Executes SQL statement to return records from table "DryGoods", and store them in a DataSet.
    ''' </summary>
    ''' <returns>
    '''   DataSet containing records retrieved.
    ''' </returns>
    ''' <seealso cref="modGlobals.Connection.PcsConnectionString"></seealso>
    ''' <seealso cref="clsDsDryGoods"></seealso>
    ''' <exception cref="ApplicationException">Thrown when error occurs calling method.</exception>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsDryGoods

        Try

            ' Builds an equality filter from any number of SqlParameters. Each parameter's name,
            ' minus its '@', is used as the column name, so callers must name parameters after
            ' DryGoods columns. A call with no parameters adds no WHERE clause and returns the
            ' whole table.
            Dim lstrWhereClauses As New List(Of String)

            '** Define SQL statement for WHERE clause.
            Dim strSqlCommand As String = "SELECT " _
                                             & "[fldDryGoodCode], " _
                                             & "[fldDryGoodDescription], " _
                                             & "[fldDryGoodPrice], " _
                                             & "[fldDryGoodLevel], " _
                                             & "[fldDryGoodMinLevel], " _
                                             & "[fldDryGoodReorderLevel], " _
                                             & "[fldDryGoodActive], " _
                                             & "[fldUnitMeasure], " _
                                             & "[fldSupplierCode], " _
                                             & "[fldDryGoodReadLEvel] " _
                                             & "FROM [DryGoods]"

            '** Process Params for WHere clause.
            For Each spParam In aspParams
                ' This check sits inside the Try, so the ApplicationException is caught below and
                ' rethrown wrapped, with its message prefixed by the method text.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim strips '@' from both ends of the name. Example: a parameter named
                    ' "@fldSupplierCode" gives the clause "[fldSupplierCode] = @fldSupplierCode",
                    ' which compares the column with the bound value.
                    lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            '** Add WHERE clause to SQL statement.
            If lstrWhereClauses.Count > 0 Then
                ' Clauses are combined with AND, so a row must match every parameter. Example:
                ' @fldSupplierCode and @fldDryGoodActive give "WHERE [fldSupplierCode] =
                ' @fldSupplierCode AND [fldDryGoodActive] = @fldDryGoodActive".
                strSqlCommand &= " WHERE " & Join(lstrWhereClauses.ToArray(), " AND ")
            End If

            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                '* Open connection.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                    scCommand.CommandTimeout = 30

                    ' The caller's own SqlParameter objects are added here. SqlClient lets a
                    ' parameter belong to only one parameter collection, and this command's
                    ' collection keeps holding them, so passing the same instances to a later call
                    ' throws.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Dim dsData As New clsDsDryGoods()

                        sdaAdapter.Fill(dsData, "DryGoods")

                        GetRecord = dsData

                    End Using

                End Using

                '* Close connection.
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            ' The same wrapping as the other overload. A failure of the name check above arrives
            ' here as a nested ApplicationException.
            Throw New System.ApplicationException("clsDbDryGoods.GetRecord: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    '''  Executes SQL statement to return records from table "DryGoods", and store them in a DataSet.
    ''' </summary>
    ''' <returns>
    '''   DataSet containing records retrieved.
    ''' </returns>
    ''' <seealso cref="modGlobals.Connection.PcsConnectionString"></seealso>
    ''' <seealso cref="clsDsDryGoods"></seealso>
    ''' <exception cref="ApplicationException">Thrown when error occurs calling method.</exception>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsDryGoods

        ' Works like the parameter overload of GetRecord, except that string values are matched
        ' with LIKE instead of equality.
        Try

            Dim lstrWhereClauses As New List(Of String)

            '** Define SQL statement for WHERE clause.
            Dim strSqlCommand As String = "SELECT " _
                                             & "[fldDryGoodCode], " _
                                             & "[fldDryGoodDescription], " _
                                             & "[fldDryGoodPrice], " _
                                             & "[fldDryGoodLevel], " _
                                             & "[fldDryGoodMinLevel], " _
                                             & "[fldDryGoodReorderLevel], " _
                                             & "[fldDryGoodActive], " _
                                             & "[fldUnitMeasure], " _
                                             & "[fldSupplierCode], " _
                                             & "[fldDryGoodReadLEvel] " _
                                             & "FROM [DryGoods]"

            '** Process Params for WHere clause.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Only parameters whose Value is a String use LIKE. Numbers, booleans, dates,
                    ' Nothing and DBNull.Value all use equality instead.
                    If TypeOf spParam.Value Is String Then
                        ' The caller supplies any wildcards in the value. For example, "AB%"
                        ' matches every value starting with AB, while "AB" with no wildcard
                        ' behaves as an equality test.
                        lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' If the value is DBNull.Value, the = comparison matches no rows under SQL
                        ' Server's default ANSI_NULLS setting, including rows where the column is
                        ' NULL.
                        lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            '** Add WHERE clause to SQL statement.
            If lstrWhereClauses.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(lstrWhereClauses.ToArray(), " AND ")
            End If

            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)

                '* Open connection.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                    scCommand.CommandTimeout = 30

                    ' As in GetRecord, the parameter objects become owned by this command's
                    ' collection and cannot be reused in another call.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        Dim dsData As New clsDsDryGoods()

                        sdaAdapter.Fill(dsData, "DryGoods")

                        GetRecordLike = dsData

                    End Using

                End Using

                '* Close connection.
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New System.ApplicationException("clsDbDryGoods.GetRecord: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)

        End Try

    End Function

#End Region
#Region "GetDataRowMethods"

    ''' <summary>
    '''  Executes SQL statement to return a record from table "DryGoods", and store it in a DataRow.
    ''' </summary>
    ''' <returns>
    '''   DataRow containing record retrieved.
    ''' </returns>
    ''' <seealso cref="modGlobals.Connection.PcsConnectionString"></seealso>
    ''' <seealso cref="clsDsDryGoods"></seealso>
    ''' <exception cref="ApplicationException">Thrown when error occurs calling method.</exception>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrDryGoods

        ' Starts as Nothing so that an empty result returns Nothing rather than a row. Callers
        ' must test for Nothing before reading fields.
        GetDataRow = Nothing
        Try

            '** Define SQL statement to select ALL rows and columns.
            Dim strSqlCommand As String = "SELECT " _
                                             & "[fldDryGoodCode], " _
                                             & "[fldDryGoodDescription], " _
                                             & "[fldDryGoodPrice], " _
                                             & "[fldDryGoodLevel], " _
                                             & "[fldDryGoodMinLevel], " _
                                             & "[fldDryGoodReorderLevel], " _
                                             & "[fldDryGoodActive], " _
                                             & "[fldUnitMeasure], " _
                                             & "[fldSupplierCode], " _
                                             & "[fldDryGoodReadLEvel] " _
                                             & "FROM [DryGoods]"

            ' Runs on the caller's connection and never opens or closes it itself. If the
            ' connection is closed, Fill opens it and closes it again afterwards. If it is open,
            ' it stays open for the caller's next command.
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The returned row still refers to this table through its Table property after
                    ' the Using block ends.
                    Using dtData As New clsDtDryGoods()

                        ' With no WHERE clause, every row of DryGoods is loaded into memory even
                        ' though only one row is returned.
                        sdaAdapter.Fill(dtData)

                        '** Return the first row in table.
                        If dtData.Rows.Count > 0 Then
                            ' Without ORDER BY, SQL does not define which row comes first, so
                            ' repeated calls may return different rows. The cast expects the typed
                            ' table to hold clsDrDryGoods rows, and an InvalidCastException would
                            ' be wrapped below.
                            GetDataRow = CType(dtData.Rows(0), clsDrDryGoods)
                        End If

                    End Using
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New System.ApplicationException("clsDbDryGoods.GetDataRow: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    '''  Executes SQL statement to return a record from table "DryGoods", and store it in a DataRow.
    ''' </summary>
    ''' <returns>
    '''   DataRow containing record retrieved.
    ''' </returns>
    ''' <seealso cref="modGlobals.Connection.PcsConnectionString"></seealso>
    ''' <seealso cref="clsDsDryGoods"></seealso>
    ''' <exception cref="ApplicationException">Thrown when error occurs calling method.</exception>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrDryGoods

        ' Nothing is returned when no row matches all the parameters.
        GetDataRow = Nothing
        Try

            Dim lstrWhereClauses As New List(Of String)

            '** Define SQL statement for WHERE clause.
            Dim strSqlCommand As String = "SELECT " _
                                             & "[fldDryGoodCode], " _
                                             & "[fldDryGoodDescription], " _
                                             & "[fldDryGoodPrice], " _
                                             & "[fldDryGoodLevel], " _
                                             & "[fldDryGoodMinLevel], " _
                                             & "[fldDryGoodReorderLevel], " _
                                             & "[fldDryGoodActive], " _
                                             & "[fldUnitMeasure], " _
                                             & "[fldSupplierCode], " _
                                             & "[fldDryGoodReadLEvel] " _
                                             & "FROM [DryGoods]"

            '** Process Params for WHere clause.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The column name comes from the parameter name exactly as in GetRecord. For
                    ' example, "@fldUnitMeasure" becomes "[fldUnitMeasure] = @fldUnitMeasure".
                    lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            '** Add WHERE clause to SQL statement.
            If lstrWhereClauses.Count > 0 Then
                ' No parameters means no WHERE clause, and the method then returns an arbitrary
                ' first row of the whole table.
                strSqlCommand &= " WHERE " & Join(lstrWhereClauses.ToArray(), " AND ")
            End If

            ' Uses the caller's connection, so Fill's open-and-close behaviour depends on the
            ' connection's state on entry, as in the overload above.
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                scCommand.CommandTimeout = 30

                ' The parameter objects join this command's collection and cannot be passed to
                ' another command afterwards.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsDtDryGoods()

                        sdaAdapter.Fill(dtData)

                        '** Return the first row in table.
                        If dtData.Rows.Count > 0 Then
                            ' If several rows match every parameter, only the first one the server
                            ' returns is given back, and nothing signals that others exist.
                            GetDataRow = CType(dtData.Rows(0), clsDrDryGoods)
                        End If

                    End Using
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New System.ApplicationException("clsDbDryGoods.GetDataRow: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    '''  Executes SQL statement to return a record from table "DryGoods", and store it in a DataRow.
    ''' </summary>
    ''' <returns>
    '''   DataRow containing record retrieved.
    ''' </returns>
    ''' <seealso cref="modGlobals.Connection.PcsConnectionString"></seealso>
    ''' <seealso cref="clsDsDryGoods"></seealso>
    ''' <exception cref="ApplicationException">Thrown when error occurs calling method.</exception>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrDryGoods

        ' Same as the parameter overload of GetDataRow, except that string values use LIKE. A
        ' pattern can match many rows, but only one is returned.
        GetDataRowLike = Nothing
        Try

            Dim lstrWhereClauses As New List(Of String)

            '** Define SQL statement for WHERE clause.
            Dim strSqlCommand As String = "SELECT " _
                                             & "[fldDryGoodCode], " _
                                             & "[fldDryGoodDescription], " _
                                             & "[fldDryGoodPrice], " _
                                             & "[fldDryGoodLevel], " _
                                             & "[fldDryGoodMinLevel], " _
                                             & "[fldDryGoodReorderLevel], " _
                                             & "[fldDryGoodActive], " _
                                             & "[fldUnitMeasure], " _
                                             & "[fldSupplierCode], " _
                                             & "[fldDryGoodReadLEvel] " _
                                             & "FROM [DryGoods]"

            '** Process Params for WHere clause.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The type test uses the parameter's Value, so a string pattern needs a String
                    ' value. Any other type is compared with =.
                    If TypeOf spParam.Value Is String Then
                        ' For example, a value of "FL%" for @fldDryGoodCode can match many codes.
                        ' Only the first matching row comes back, and without ORDER BY which row
                        ' that is is not fixed.
                        lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            '** Add WHERE clause to SQL statement.
            If lstrWhereClauses.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(lstrWhereClauses.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                scCommand.CommandTimeout = 30

                ' Parameters are bound after the SQL text is complete, and their names must match
                ' the placeholders written into the clauses above.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsDtDryGoods()

                        sdaAdapter.Fill(dtData)

                        '** Return the first row in table.
                        If dtData.Rows.Count > 0 Then
                            ' The cast follows the same rule as the other DataRow methods: the
                            ' typed table must produce clsDrDryGoods rows.
                            GetDataRowLike = CType(dtData.Rows(0), clsDrDryGoods)
                        End If

                    End Using
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New System.ApplicationException("clsDbDryGoods.GetDataRow: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    '''  Executes SQL statement to return a record from table "DryGoods", and store it in a DataRow.
    ''' </summary>
    ''' <returns>
    '''   DataRow containing record retrieved.
    ''' </returns>
    ''' <seealso cref="modGlobals.Connection.PcsConnectionString"></seealso>
    ''' <seealso cref="clsDsDryGoods"></seealso>
    ''' <exception cref="ApplicationException">Thrown when error occurs calling method.</exception>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal strfldDryGoodCode As String) As clsDrDryGoods

        ' Looks up one row by code on the caller's connection. The result is Nothing when the code
        ' is absent.
        GetDataRow = Nothing
        Try

            '** Define SQL statement for WHERE clause. (Primary Key)
            Dim strSqlCommand As String = "SELECT " _
                                             & "[fldDryGoodCode], " _
                                             & "[fldDryGoodDescription], " _
                                             & "[fldDryGoodPrice], " _
                                             & "[fldDryGoodLevel], " _
                                             & "[fldDryGoodMinLevel], " _
                                             & "[fldDryGoodReorderLevel], " _
                                             & "[fldDryGoodActive], " _
                                             & "[fldUnitMeasure], " _
                                             & "[fldSupplierCode], " _
                                             & "[fldDryGoodReadLEvel] " _
                                             & "FROM [DryGoods]" _
                                             & " WHERE " _
                                             & "[fldDryGoodCode] = @fldDryGoodCode"

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                scCommand.CommandTimeout = 30

                ' The code is bound as a parameter, not concatenated into the SQL. A Nothing code
                ' fails at execution as a parameter that was not supplied.
                scCommand.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtData As New clsDtDryGoods()

                        ' The connection is not opened here. If it is closed, Fill opens it for
                        ' this query and closes it again.
                        sdaAdapter.Fill(dtData)

                        '** Return the first row in table.
                        If dtData.Rows.Count > 0 Then
                            ' An empty result leaves the Nothing assigned at the start.
                            GetDataRow = CType(dtData.Rows(0), clsDrDryGoods)
                        End If

                    End Using
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New System.ApplicationException("clsDbDryGoods.GetDataRow: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)

        End Try

    End Function

#End Region
#Region "GetDataTableMethods"

    ''' <summary>
    '''  Executes SQL statement to return records from table "DryGoods", and store them in a DataTable.
    ''' </summary>
    ''' <returns>
    '''   DataTable containing records retrieved.
    ''' </returns>
    ''' <seealso cref="modGlobals.Connection.PcsConnectionString"></seealso>
    ''' <seealso cref="clsDsDryGoods"></seealso>
    ''' <exception cref="ApplicationException">Thrown when error occurs calling method.</exception>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtDryGoods

        ' Returns every DryGoods row in a typed table on the caller's connection. The connection
        ' follows the same open-and-close rules as the DataRow methods.
        Try

            '** Define SQL statement to select ALL rows and columns.
            Dim strSqlCommand As String = "SELECT " _
                                             & "[fldDryGoodCode], " _
                                             & "[fldDryGoodDescription], " _
                                             & "[fldDryGoodPrice], " _
                                             & "[fldDryGoodLevel], " _
                                             & "[fldDryGoodMinLevel], " _
                                             & "[fldDryGoodReorderLevel], " _
                                             & "[fldDryGoodActive], " _
                                             & "[fldUnitMeasure], " _
                                             & "[fldSupplierCode], " _
                                             & "[fldDryGoodReadLEvel] " _
                                             & "FROM [DryGoods]"

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' The new table is assigned to the function result before Fill runs. If Fill
                    ' throws, the Catch rethrows, so a half-filled table never reaches the caller.
                    GetDataTable = New clsDtDryGoods()

                    ' No rows gives an empty table, not Nothing.
                    sdaAdapter.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New System.ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Returns the whole table sorted by validated sort text. The order text is checked while the
    ''' SQL string is built, so a bad term throws before any command is created or the connection is
    ''' used.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtDryGoods

        ' Note the argument order: the sort text comes before the connection, unlike the other
        ' overloads.
        Try

            '** Define SQL statement to select ALL rows and columns.
            Dim strSqlCommand As String = "SELECT " _
                                             & "[fldDryGoodCode], " _
                                             & "[fldDryGoodDescription], " _
                                             & "[fldDryGoodPrice], " _
                                             & "[fldDryGoodLevel], " _
                                             & "[fldDryGoodMinLevel], " _
                                             & "[fldDryGoodReorderLevel], " _
                                             & "[fldDryGoodActive], " _
                                             & "[fldUnitMeasure], " _
                                             & "[fldSupplierCode], " _
                                             & "[fldDryGoodReadLEvel] " _
                                             & "FROM [DryGoods]" _
                                             & " ORDER BY " & GetOrderByClause(strOrderBy)

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Created before Fill for the same reason as in GetDataTable: on failure the
                    ' partial table is discarded by the rethrow.
                    GetDataTableSort = New clsDtDryGoods()

                    sdaAdapter.Fill(GetDataTableSort)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New System.ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Returns all rows matching every parameter by equality, with names mapped to columns as in
    ''' GetRecord. An unmatched filter returns an empty table, and no parameters returns the whole
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtDryGoods

        Try

            Dim lstrWhereClauses As New List(Of String)

            '** Define SQL statement to select columns.
            Dim strSqlCommand As String = "SELECT " _
                                             & "[fldDryGoodCode], " _
                                             & "[fldDryGoodDescription], " _
                                             & "[fldDryGoodPrice], " _
                                             & "[fldDryGoodLevel], " _
                                             & "[fldDryGoodMinLevel], " _
                                             & "[fldDryGoodReorderLevel], " _
                                             & "[fldDryGoodActive], " _
                                             & "[fldUnitMeasure], " _
                                             & "[fldSupplierCode], " _
                                             & "[fldDryGoodReadLEvel] " _
                                             & "FROM [DryGoods]"

            '** Process Params for WHere clause.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Example: a parameter "@fldDryGoodActive" set to True gives the clause
                    ' "[fldDryGoodActive] = @fldDryGoodActive".
                    lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            '** Add WHERE clause to SQL statement.
            If lstrWhereClauses.Count > 0 Then
                ' All clauses are joined with AND, so adding a parameter can only narrow the
                ' result.
                strSqlCommand &= " WHERE " & Join(lstrWhereClauses.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                scCommand.CommandTimeout = 30

                ' The caller's SqlParameter instances are tied to this command's collection from
                ' here on.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' A filter that matches nothing returns an empty table, not Nothing.
                    GetDataTable = New clsDtDryGoods()

                    sdaAdapter.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New System.ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Combines the equality filter with a validated sort. The parameter names are checked first,
    ''' then the sort text, and either failure is wrapped as an ApplicationException.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtDryGoods

        Try

            Dim lstrWhereClauses As New List(Of String)

            '** Define SQL statement to select columns.
            Dim strSqlCommand As String = "SELECT " _
                                             & "[fldDryGoodCode], " _
                                             & "[fldDryGoodDescription], " _
                                             & "[fldDryGoodPrice], " _
                                             & "[fldDryGoodLevel], " _
                                             & "[fldDryGoodMinLevel], " _
                                             & "[fldDryGoodReorderLevel], " _
                                             & "[fldDryGoodActive], " _
                                             & "[fldUnitMeasure], " _
                                             & "[fldSupplierCode], " _
                                             & "[fldDryGoodReadLEvel] " _
                                             & "FROM [DryGoods]"

            '** Process Params for WHere clause.
            For Each spParam In aspParams
                ' A missing '@' is reported before the sort text is looked at, so a call with both
                ' faults reports this one.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                End If
            Next

            '** Add WHERE clause to SQL statement.
            If lstrWhereClauses.Count > 0 Then
                ' The WHERE clause is added before ORDER BY, as SQL requires. Appending the sort
                ' first would produce invalid SQL.
                strSqlCommand &= " WHERE " & Join(lstrWhereClauses.ToArray(), " AND ")
            End If

            ' Example: sort text "fldDryGoodLevel desc" with @fldSupplierCode produces "... WHERE
            ' [fldSupplierCode] = @fldSupplierCode ORDER BY [fldDryGoodLevel] DESC".
            strSqlCommand &= " ORDER BY " & GetOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                scCommand.CommandTimeout = 30

                ' Parameters are added after the full SQL text is built. The order does not matter
                ' to SqlClient, but the names must match the placeholders.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    GetDataTableSort = New clsDtDryGoods()

                    sdaAdapter.Fill(GetDataTableSort)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New System.ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)

        End Try

    End Function
    ''' <summary>
    ''' Returns all rows where each string parameter matches its column with LIKE and every other
    ''' parameter matches with equality, all joined with AND.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtDryGoods

        Try

            Dim lstrWhereClauses As New List(Of String)

            '** Define SQL statement to select columns.
            Dim strSqlCommand As String = "SELECT " _
                                             & "[fldDryGoodCode], " _
                                             & "[fldDryGoodDescription], " _
                                             & "[fldDryGoodPrice], " _
                                             & "[fldDryGoodLevel], " _
                                             & "[fldDryGoodMinLevel], " _
                                             & "[fldDryGoodReorderLevel], " _
                                             & "[fldDryGoodActive], " _
                                             & "[fldUnitMeasure], " _
                                             & "[fldSupplierCode], " _
                                             & "[fldDryGoodReadLEvel] " _
                                             & "FROM [DryGoods]"

            '** Process Params for WHere clause.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The choice between LIKE and = depends on each parameter's Value at call
                    ' time, so one call can mix both kinds of clause.
                    If TypeOf spParam.Value Is String Then
                        lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            '** Add WHERE clause to SQL statement.
            If lstrWhereClauses.Count > 0 Then
                ' Example: "@fldDryGoodDescription" set to "%flour%" together with
                ' "@fldDryGoodActive" set to True gives "WHERE [fldDryGoodDescription] LIKE
                ' @fldDryGoodDescription AND [fldDryGoodActive] = @fldDryGoodActive".
                strSqlCommand &= " WHERE " & Join(lstrWhereClauses.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                scCommand.CommandTimeout = 30

                ' As in the other parameter overloads, these SqlParameter objects cannot be passed
                ' to another call afterwards.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' The rows come back in server order, because there is no ORDER BY. Use
                    ' GetDataTableLikeSort when the order matters.
                    GetDataTableLike = New clsDtDryGoods()

                    sdaAdapter.Fill(GetDataTableLike)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New System.ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' The LIKE filter of GetDataTableLike followed by a sort validated by GetOrderByClause. The
    ''' sort text comes first in the argument list, then the connection, then the filter parameters.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtDryGoods

        Try

            Dim lstrWhereClauses As New List(Of String)

            '** Define SQL statement to select columns.
            Dim strSqlCommand As String = "SELECT " _
                                             & "[fldDryGoodCode], " _
                                             & "[fldDryGoodDescription], " _
                                             & "[fldDryGoodPrice], " _
                                             & "[fldDryGoodLevel], " _
                                             & "[fldDryGoodMinLevel], " _
                                             & "[fldDryGoodReorderLevel], " _
                                             & "[fldDryGoodActive], " _
                                             & "[fldUnitMeasure], " _
                                             & "[fldSupplierCode], " _
                                             & "[fldDryGoodReadLEvel] " _
                                             & "FROM [DryGoods]"

            '** Process Params for WHere clause.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' String values become LIKE patterns, so any wildcards are supplied by the
                    ' caller inside the value.
                    If TypeOf spParam.Value Is String Then
                        lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstrWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            '** Add WHERE clause to SQL statement.
            If lstrWhereClauses.Count > 0 Then
                strSqlCommand &= " WHERE " & Join(lstrWhereClauses.ToArray(), " AND ")
            End If

            ' ORDER BY is appended after the optional WHERE. With no parameters, this sorts the
            ' whole table.
            strSqlCommand &= " ORDER BY " & GetOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSqlCommand, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' The table is assigned before Fill, but the Catch rethrows on any failure, so
                    ' only a fully filled table is returned.
                    GetDataTableLikeSort = New clsDtDryGoods()

                    sdaAdapter.Fill(GetDataTableLikeSort)

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception

            Throw New System.ApplicationException("clsDbDryGoods.GetDataTable: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)

        End Try

    End Function

#End Region

End Class
