' Reads rows of the EmployeePosition table through a caller-supplied SqlConnection and returns
' them as one typed row, a typed table or a typed dataset. Each method starts from the same
' three-column SELECT. Filtered variants turn each SqlParameter name, minus its '@', into a
' bracketed column test joined with AND, and bind the parameter values rather than splicing them
' into the SQL. Sorted variants pass the caller's sort text through FormatOrderBy before appending
' ORDER BY. Every method sets a 15-second command timeout, rethrows ThreadAbortException unchanged
' and wraps any other failure in an ApplicationException that keeps the original as
' InnerException.
Option Strict On
Option Explicit On 
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbEmployeePosition

#Region "Constants"

#End Region

    ''' <summary>
    ''' Checks the caller's ORDER BY text against a fixed column list and rebuilds it, so raw caller
    ''' text never reaches the SQL. Each comma-separated term must be a column name, optionally in
    ''' one pair of brackets, optionally followed by ASC or DESC in any case. For example,
    ''' "employeeposition desc, [EmployeePositionID]" becomes "[EmployeePosition] DESC,
    ''' [EmployeePositionID]". Any term that breaks these rules throws, and so does the whole call.
    ''' </summary>
    Private Shared Function FormatOrderBy(ByVal strOrderBy As String) As String
        ' These are the only sortable columns, and they are the same three the SELECT statements
        ' below return; a column added to the queries must also be added here before callers can
        ' sort on it.
        Dim astrColumns() As String = {"EmployeePositionID", "EmployeePosition", "EmployeePositionIsAllowPriceChange"}
        Dim alTerms As New List(Of String)

        ' An empty term throws through the length check below. Empty input, a trailing comma or
        ' ",," all produce one. A Nothing argument fails at Split, and because every caller runs
        ' this inside its Try, that failure is wrapped like the others.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' A Nothing separator array makes Split break on whitespace, and RemoveEmptyEntries
            ' collapses runs of spaces. So "  EmployeePosition   DESC " yields two parts, while a
            ' term with three words, such as "EmployeePosition DESC x", is rejected.
            Dim astrParts() As String = strTerm.Split(CType(Nothing, Char()), StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            Dim strColumn As String = astrParts(0)
            ' Only one enclosing pair of brackets is removed. "[]" becomes an empty name, which
            ' then fails the column lookup.
            If strColumn.Length >= 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            ' The comparison ignores case, and the match returned is the spelling from the list,
            ' so the output always carries the canonical column name whatever casing the caller
            ' used.
            Dim strMatch As String = Array.Find(astrColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then
                Throw New System.ApplicationException("Invalid sort column: " & astrParts(0))
            End If

            ' The column is re-bracketed from the list entry, not from the caller's text, which
            ' keeps the caller's brackets or spacing out of the SQL.
            Dim strOut As String = "[" & strMatch & "]"
            If astrParts.Length = 2 Then
                ' The direction is upper-cased with invariant culture, so "desc" and "Desc" both
                ' become "DESC". The culture-invariant form keeps the ASC/DESC comparison stable
                ' across locales.
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
                    Throw New System.ApplicationException("Invalid sort direction: " & astrParts(1))
                End If
                strOut &= " " & strDirection
            End If

            alTerms.Add(strOut)
        Next

        ' Terms keep the caller's order, which matters because SQL sorts by the first term first
        ' and uses later terms only to break ties.
        Return Join(alTerms.ToArray, ", ")
    End Function

#Region "Data Retrieval Methods"
#Region "Get Data Row Methods"
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrEmployeePosition
        Dim drReturn As clsRalbetoDrEmployeePosition = Nothing

        Try
            Dim strProc As String
            Dim alParamFields As New List(Of String)

            strProc = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' This check runs inside the Try, so a badly named parameter reaches the caller as
                ' an ApplicationException wrapped by the catch below, with this message in
                ' InnerException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name. The remainder is used as the column
                ' name between brackets, so a parameter named after a column that does not exist
                ' fails at the server, not here.
                alParamFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' The parameter list may be empty; in that case the query runs unfiltered rather than
            ' producing a dangling " WHERE ".
            If alParamFields.Count > 0 Then
                strProc &= " WHERE " & Join(alParamFields.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                scCommand.CommandTimeout = 15
                ' The caller's parameter objects are attached as they are, so their names, types
                ' and values are what the server receives; nothing here re-types them.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    Using dtReturn As New clsRalbetoDtEmployeePosition
                        ' SqlDataAdapter.Fill opens the connection if it is closed and returns it
                        ' to closed afterwards, so callers may pass either an open or a closed
                        ' connection.
                        sdaAdapter.Fill(dtReturn)

                        ' Zero rows leaves the result Nothing; when several rows match, only the
                        ' first is kept and the rest are dropped.
                        If dtReturn.Rows.Count > 0 Then
                            ' The cast relies on clsRalbetoDtEmployeePosition producing
                            ' clsRalbetoDrEmployeePosition rows; an InvalidCastException would be
                            ' wrapped below like any other failure.
                            drReturn = DirectCast(dtReturn.Rows(0), clsRalbetoDrEmployeePosition)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Do nothing about thread abort exception.
            Throw
        Catch exAny As Exception
            ' Both database errors and the validation exceptions thrown above end up here, so
            ' callers always see an ApplicationException whose InnerException holds the specific
            ' cause.
            Throw New System.ApplicationException( _
                "clsRalbetoDbEmployeePosition.GetDataRow: Error retrieving data from table ""EmployeePosition"": " & exAny.Message, _
                exAny)
        End Try

        Return drReturn
    End Function
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrEmployeePosition
        Dim drReturn As clsRalbetoDrEmployeePosition = Nothing

        Try
            Dim strProc As String
            Dim alParamFields As New List(Of String)

            strProc = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice follows the runtime type of Value, not the parameter's declared
                ' SqlDbType, so a value held as any non-String object, including Nothing, takes
                ' the "=" branch. A string without wildcards matches much like equality.
                If TypeOf spParam.Value Is String Then
                    alParamFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alParamFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If alParamFields.Count > 0 Then
                strProc &= " WHERE " & Join(alParamFields.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    Using dtReturn As New clsRalbetoDtEmployeePosition
                        sdaAdapter.Fill(dtReturn)

                        If dtReturn.Rows.Count > 0 Then
                            ' As with GetDataRow, only the first row of a multi-row match is
                            ' returned.
                            drReturn = DirectCast(dtReturn.Rows(0), clsRalbetoDrEmployeePosition)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Do nothing about thread abort exception.
            Throw
        Catch exAny As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbEmployeePosition.GetDataRow: Error retrieving data from table ""EmployeePosition"": " & exAny.Message, _
                exAny)
        End Try

        Return drReturn
    End Function

    ''' <summary>
    ''' Looks up a single row by EmployeePositionID and returns Nothing when no row has that ID. The
    ''' SQL text is fixed here, so no name checking is needed.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intEmployeePositionID As Integer) As clsRalbetoDrEmployeePosition
        Dim drReturn As clsRalbetoDrEmployeePosition = Nothing

        Try
            Dim strProc As String

            strProc = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]" & " WHERE " & _
                "[EmployeePositionID] = @EmployeePositionID"

            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                scCommand.CommandTimeout = 15
                ' AddWithValue infers the parameter type from the Integer argument, so the ID is
                ' sent as an int.
                scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    Using dtReturn As New clsRalbetoDtEmployeePosition
                        sdaAdapter.Fill(dtReturn)

                        ' If several rows carry the same ID, only the first returned by the server
                        ' is kept.
                        If dtReturn.Rows.Count > 0 Then
                            drReturn = DirectCast(dtReturn.Rows(0), clsRalbetoDrEmployeePosition)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Do nothing about thread abort exception.
            Throw
        Catch exAny As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbEmployeePosition.GetDataRow: Error retrieving data from table ""EmployeePosition"": " & exAny.Message, _
                exAny)
        End Try

        Return drReturn
    End Function

#End Region
#Region "Get Data Table Methods"
#Region "GetDataTable"
    ''' <summary>
    ''' Returns every row of the table in server order. An empty table comes back as an empty typed
    ''' table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtEmployeePosition
        Dim dtReturn As clsRalbetoDtEmployeePosition

        Try
            Dim strProc As String

            strProc = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The table is created only inside the Try. Any failure leaves by the Throw in
                    ' the catch, so the Return below is reached only after it has been assigned
                    ' and filled.
                    dtReturn = New clsRalbetoDtEmployeePosition
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Do nothing about thread abort exception.
            Throw
        Catch exAny As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table ""EmployeePosition"": " & exAny.Message, _
                exAny)
        End Try

        Return dtReturn
    End Function
    ''' <summary>
    ''' Returns every row, sorted by the validated ORDER BY text. For example, "EmployeePosition"
    ''' produces "... FROM [EmployeePosition] ORDER BY [EmployeePosition]". An unknown column or
    ''' direction throws before any SQL runs.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtEmployeePosition
        Dim dtReturn As clsRalbetoDtEmployeePosition

        Try
            ' Validation happens first and inside the Try, so a rejected sort expression never
            ' builds or sends a query and is wrapped like a database error.
            strOrderBy = FormatOrderBy(strOrderBy)
            Dim strProc As String

            strProc = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]" & " ORDER BY " & strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtReturn = New clsRalbetoDtEmployeePosition
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Do nothing about thread abort exception.
            Throw
        Catch exAny As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table ""EmployeePosition"": " & exAny.Message, _
                exAny)
        End Try

        Return dtReturn
    End Function
    ''' <summary>
    ''' Returns all rows whose columns equal every given parameter value, joined with AND; with no
    ''' parameters it returns the whole table. Zero matches give an empty table rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtEmployeePosition
        Dim dtReturn As clsRalbetoDtEmployeePosition

        Try
            Dim strProc As String
            Dim alParamFields As New List(Of String)

            strProc = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alParamFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If alParamFields.Count > 0 Then
                strProc &= " WHERE " & Join(alParamFields.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    dtReturn = New clsRalbetoDtEmployeePosition
                    sdaAdapter.Fill(dtReturn)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Do nothing about thread abort exception.
            Throw
        Catch exAny As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table ""EmployeePosition"": " & exAny.Message, _
                exAny)
        End Try

        Return dtReturn
    End Function
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtEmployeePosition
        Dim dtReturn As clsRalbetoDtEmployeePosition

        Try
            ' The sort is validated before the parameter names are checked, so a caller with both
            ' faults sees the sort error first.
            strOrderBy = FormatOrderBy(strOrderBy)
            Dim strProc As String
            Dim alParamFields As New List(Of String)

            strProc = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alParamFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If alParamFields.Count > 0 Then
                strProc &= " WHERE " & Join(alParamFields.ToArray, " AND ")
            End If

            ' ORDER BY is appended only after the optional WHERE because SQL requires that clause
            ' order; appending it earlier would make the statement invalid.
            strProc &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    dtReturn = New clsRalbetoDtEmployeePosition
                    sdaAdapter.Fill(dtReturn)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Do nothing about thread abort exception.
            Throw
        Catch exAny As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table ""EmployeePosition"": " & exAny.Message, _
                exAny)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns every row that matches the filters. String values are matched with LIKE and other
    ''' values with "=", as in GetDataRowLike.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtEmployeePosition
        Dim dtReturn As clsRalbetoDtEmployeePosition

        Try
            Dim strProc As String
            Dim alParamFields As New List(Of String)

            strProc = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetDataRowLike, the operator depends on the runtime type of each value, so
                ' one call can mix LIKE tests on text columns with equality tests on ID or flag
                ' columns.
                If TypeOf spParam.Value Is String Then
                    alParamFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alParamFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If alParamFields.Count > 0 Then
                strProc &= " WHERE " & Join(alParamFields.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    dtReturn = New clsRalbetoDtEmployeePosition
                    sdaAdapter.Fill(dtReturn)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Do nothing about thread abort exception.
            Throw
        Catch exAny As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table ""EmployeePosition"": " & exAny.Message, _
                exAny)
        End Try

        Return dtReturn
    End Function
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtEmployeePosition
        Dim dtReturn As clsRalbetoDtEmployeePosition

        Try
            strOrderBy = FormatOrderBy(strOrderBy)
            Dim strProc As String
            Dim alParamFields As New List(Of String)

            strProc = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    alParamFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alParamFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If alParamFields.Count > 0 Then
                strProc &= " WHERE " & Join(alParamFields.ToArray, " AND ")
            End If

            ' The ORDER BY goes last, after the WHERE, for the same clause-order reason as in
            ' GetDataTableSort.
            strProc &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    dtReturn = New clsRalbetoDtEmployeePosition
                    sdaAdapter.Fill(dtReturn)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Do nothing about thread abort exception.
            Throw
        Catch exAny As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table ""EmployeePosition"": " & exAny.Message, _
                exAny)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Filters by EmployeePositionID but, unlike the GetDataRow overload, returns a table of zero
    ''' or more rows, so callers get an empty table rather than Nothing when the ID is absent.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intEmployeePositionID As Integer) As clsRalbetoDtEmployeePosition
        Dim dtReturn As clsRalbetoDtEmployeePosition

        Try
            Dim strProc As String

            strProc = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]" & " WHERE " & _
                "[EmployeePositionID] = @EmployeePositionID"

            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtReturn = New clsRalbetoDtEmployeePosition
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Do nothing about thread abort exception.
            Throw
        Catch exAny As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table ""EmployeePosition"": " & exAny.Message, _
                exAny)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' The same ID lookup with a validated ORDER BY appended after the fixed WHERE. The sort
    ''' changes the result only when several rows share the ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                      ByVal scConnection As SqlConnection, ByVal intEmployeePositionID As Integer) As clsRalbetoDtEmployeePosition

        Dim dtReturn As clsRalbetoDtEmployeePosition

        Try
            strOrderBy = FormatOrderBy(strOrderBy)
            Dim strProc As String

            strProc = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]" & " WHERE " & _
                "[EmployeePositionID] = @EmployeePositionID" & _
                " ORDER BY " & strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtReturn = New clsRalbetoDtEmployeePosition
                    sdaAdapter.Fill(dtReturn)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Do nothing about thread abort exception.
            Throw
        Catch exAny As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbEmployeePosition.GetDataTable: Error retrieving data from table ""EmployeePosition"": " & exAny.Message, _
                exAny)
        End Try

        Return dtReturn
    End Function
#End Region

#Region "GetDataSet"
    ''' <summary>
    ''' Returns every row inside a typed dataset. Fill(DataSet, name) maps the result onto the
    ''' dataset table named by clsRalbetoDbEmployeePosition.FieldNameEmployeePosition, and Fill
    ''' creates that table if the dataset does not already contain it.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsEmployeePosition
        Dim dsReturn As clsRalbetoDsEmployeePosition

        Try
            Dim strProc As String

            strProc = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"

            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsReturn = New clsRalbetoDsEmployeePosition
                    ' If that name did not match the dataset's own table, Fill would add a second,
                    ' untyped table; this method relies on the name matching the dataset's table.
                    sdaAdapter.Fill(dsReturn, clsRalbetoDbEmployeePosition.FieldNameEmployeePosition)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Do nothing about thread abort exception.
            Throw
        Catch exAny As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table ""EmployeePosition"": " & exAny.Message, _
                exAny)
        End Try

        Return dsReturn
    End Function
    ''' <summary>
    ''' The dataset form of GetDataTableSort: the whole table, ordered by the validated sort
    ''' expression, loaded under the same table name as GetDataSet.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsEmployeePosition
        Dim dsReturn As clsRalbetoDsEmployeePosition

        Try
            strOrderBy = FormatOrderBy(strOrderBy)
            Dim strProc As String

            strProc = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]" & " ORDER BY " & strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsReturn = New clsRalbetoDsEmployeePosition
                    sdaAdapter.Fill(dsReturn, clsRalbetoDbEmployeePosition.FieldNameEmployeePosition)
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Do nothing about thread abort exception.
            Throw
        Catch exAny As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table ""EmployeePosition"": " & exAny.Message, _
                exAny)
        End Try

        Return dsReturn
    End Function
    ''' <summary>
    ''' The dataset form of the filtered GetDataTable: equality tests on every parameter, joined
    ''' with AND, with the results loaded into the named dataset table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsEmployeePosition
        Dim dsReturn As clsRalbetoDsEmployeePosition

        Try
            Dim strProc As String
            Dim alParamFields As New List(Of String)

            strProc = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alParamFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If alParamFields.Count > 0 Then
                strProc &= " WHERE " & Join(alParamFields.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    dsReturn = New clsRalbetoDsEmployeePosition
                    sdaAdapter.Fill(dsReturn, clsRalbetoDbEmployeePosition.FieldNameEmployeePosition)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Do nothing about thread abort exception.
            Throw
        Catch exAny As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table ""EmployeePosition"": " & exAny.Message, _
                exAny)
        End Try

        Return dsReturn
    End Function
    ''' <summary>
    ''' The dataset form of the filtered and sorted GetDataTableSort. The sort is validated first,
    ''' the WHERE is built from the parameter names, and ORDER BY is appended last before the
    ''' adapter fills the named table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsEmployeePosition
        Dim dsReturn As clsRalbetoDsEmployeePosition

        Try
            strOrderBy = FormatOrderBy(strOrderBy)
            Dim strProc As String
            Dim alParamFields As New List(Of String)

            strProc = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alParamFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If alParamFields.Count > 0 Then
                strProc &= " WHERE " & Join(alParamFields.ToArray, " AND ")
            End If

            strProc &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strProc, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    dsReturn = New clsRalbetoDsEmployeePosition
                    ' As in the other dataset methods, rows go into the table named by
                    ' FieldNameEmployeePosition, so callers reading the result should look it up
                    ' under that name.
                    sdaAdapter.Fill(dsReturn, clsRalbetoDbEmployeePosition.FieldNameEmployeePosition)

                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Do nothing about thread abort exception.
            Throw
        Catch exAny As Exception
            Throw New System.ApplicationException( _
                "clsRalbetoDbEmployeePosition.GetDataSet: Error retrieving data from table ""EmployeePosition"": " & exAny.Message, _
                exAny)
        End Try

        Return dsReturn
    End Function
#End Region
#End Region
#End Region

End Class
