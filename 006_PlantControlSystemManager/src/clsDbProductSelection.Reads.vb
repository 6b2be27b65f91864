' Reads the ProductSelection table and returns it as a single typed row, a typed table or a typed
' data set. Each method opens its own connection from modGlobals.Connection.PcsConnectionString
' and closes it before returning. Filters come in two forms. One is a fixed pair of index and code
' values. The other is a ParamArray of SqlParameter objects whose names double as column names,
' joined with AND into a WHERE clause; the Like variants switch string-valued parameters to LIKE.
' Sort variants append ORDER BY text produced by OrderByTerm after any WHERE clause, and every
' method wraps any failure other than a thread abort in an ApplicationException that keeps the
' original as its inner exception.
Partial Friend NotInheritable Class clsDbProductSelection

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbProductSelection.clsDrProductSelection
        Dim odrProductSelection As clsDbProductSelection.clsDrProductSelection = Nothing

        Try
            Dim strSQL As String
            Dim objParam As SqlClient.SqlParameter
            ' Holds one condition per parameter; they are joined only when the list is not empty.
            Dim oaryWhere As New Generic.List(Of String)()

            strSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]" & _
                     " FROM [ProductSelection]"
            ' If the caller passes Nothing as the array itself rather than no arguments, this loop
            ' raises a NullReferenceException, which the general Catch below wraps.
            For Each objParam In aspParams
                ' The check runs inside the Try, so the ApplicationException thrown here is caught
                ' below and wrapped again; the caller sees the "Error retrieving data" message
                ' with this one as the inner exception.
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' Trim strips every leading and trailing '@', so "@fldProductSelectionIndex"
                ' yields "[fldProductSelectionIndex] = @fldProductSelectionIndex". The parameter
                ' name must match a column of ProductSelection, or the server rejects the query.
                oaryWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next
            If oaryWhere.Count > 0 Then
                ' Two parameters give "WHERE [fldProductSelectionIndex] =
                ' @fldProductSelectionIndex AND [fldProductSelectionCode] =
                ' @fldProductSelectionCode"; skipping an empty list keeps a bare WHERE out of the
                ' SQL.
                strSQL &= " WHERE " & Join(oaryWhere.ToArray(), " AND ")
            End If

            ' The connection is created and opened on each call, and the Using block disposes it
            ' even when Fill throws.
            Using conPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                conPcs.Open()
                Using comPcs As New SqlClient.SqlCommand(strSQL, conPcs)
                    ' A query running longer than 30 seconds ends in a timeout SqlException, which
                    ' reaches the caller wrapped by the Catch below.
                    comPcs.CommandTimeout = 30
                    ' The caller's own parameter objects are attached to this command. ADO.NET
                    ' lets a SqlParameter belong to only one parameter collection at a time, so
                    ' pass new parameter objects on each call. A parameter whose Value is Nothing
                    ' is not sent, and the server reports it as not supplied.
                    comPcs.Parameters.AddRange(aspParams)
                    Using odaPcs As New SqlClient.SqlDataAdapter(comPcs)
                        Using odtProductSelection As New clsDbProductSelection.clsDtProductSelection()
                            ' Fill loads every matching row into the typed table, even though only
                            ' one row is returned.
                            odaPcs.Fill(odtProductSelection)
                            If odtProductSelection.Rows.Count > 0 Then
                                ' The cast relies on the typed table creating
                                ' clsDrProductSelection rows. Any rows after the first are
                                ' dropped, so a filter that matches several rows gives no sign of
                                ' it.
                                odrProductSelection = CType(odtProductSelection.Rows(0), clsDbProductSelection.clsDrProductSelection)
                            End If
                        End Using
                    End Using
                End Using
                ' Close here is followed by Dispose at End Using; on an exception only the Dispose
                ' runs, which still releases the connection.
                conPcs.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            ' A thread abort is rethrown as itself, so the next Catch does not turn it into an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure becomes an ApplicationException whose message names the method
            ' and table and appends the original message; the original is kept as InnerException.
            ' This covers failures in opening the connection, a bad column name and the missing
            ' '@' check above.
            Throw New ApplicationException("clsDbProductSelection.GetDataRow: Error retrieving data from table ""ProductSelection"": " & ex.Message, ex)
        End Try

        ' Nothing here means no row matched; an error never reaches this line.
        Return odrProductSelection
    End Function ' GetDataRow

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbProductSelection.clsDrProductSelection
        Dim odrProductSelection As clsDbProductSelection.clsDrProductSelection = Nothing

        Try
            Dim strSQL As String
            Dim objParam As SqlClient.SqlParameter
            Dim oaryWhere As New Generic.List(Of String)()

            strSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]" & _
                     " FROM [ProductSelection]"
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' Only a value whose runtime type is String takes LIKE. Int32, DBNull or Nothing
                ' values fall through to =, and under SQL Server's default ANSI_NULLS setting "=
                ' NULL" matches no row.
                If TypeOf objParam.Value Is String Then
                    ' Gives, for example, "[fldProductSelectionCode] LIKE
                    ' @fldProductSelectionCode"; the pattern stays in the parameter value, not in
                    ' the SQL text.
                    oaryWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    oaryWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next
            If oaryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(oaryWhere.ToArray(), " AND ")
            End If

            Using conPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                conPcs.Open()
                Using comPcs As New SqlClient.SqlCommand(strSQL, conPcs)
                    comPcs.CommandTimeout = 30
                    comPcs.Parameters.AddRange(aspParams)
                    Using odaPcs As New SqlClient.SqlDataAdapter(comPcs)
                        Using odtProductSelection As New clsDbProductSelection.clsDtProductSelection()
                            odaPcs.Fill(odtProductSelection)
                            If odtProductSelection.Rows.Count > 0 Then
                                ' Only the first row is kept, as in GetDataRow, and Nothing is
                                ' returned when the patterns match no row.
                                odrProductSelection = CType(odtProductSelection.Rows(0), clsDbProductSelection.clsDrProductSelection)
                            End If
                        End Using
                    End Using
                End Using
                conPcs.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataRow: Error retrieving data from table ""ProductSelection"": " & ex.Message, ex)
        End Try

        Return odrProductSelection
    End Function ' GetDataRowLike

    ''' <summary>
    ''' Returns the row whose index and code both equal the given values, or Nothing. The query text
    ''' is fixed, so there is no name check and no built WHERE clause. A call such as GetDataRow(5,
    ''' "A1") binds here because its arguments are not SqlParameter objects.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intfldProductSelectionIndex As Int32 _
            , ByVal strfldProductSelectionCode As String) As clsDbProductSelection.clsDrProductSelection
        Dim odrProductSelection As clsDbProductSelection.clsDrProductSelection = Nothing

        Try
            Dim strSql As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]" & _
                    " FROM [ProductSelection]" & _
                    " WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

            Using conPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                conPcs.Open()

                Using comPcs As New SqlClient.SqlCommand(strSql, conPcs)
                    comPcs.CommandTimeout = 30
                    comPcs.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
                    ' AddWithValue takes the parameter type from the value, so the Int32 is sent
                    ' as int and the code as nvarchar. A code of Nothing leaves the parameter
                    ' without a value; the server reports it as not supplied, and the call fails
                    ' with an ApplicationException instead of matching NULL codes.
                    comPcs.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)

                    Using odaPcs As New SqlClient.SqlDataAdapter(comPcs)
                        Using odtProductSelection As New clsDbProductSelection.clsDtProductSelection()
                            odaPcs.Fill(odtProductSelection)

                            If odtProductSelection.Rows.Count > 0 Then
                                ' Both columns are compared with =, so more than one row can match
                                ' only if the pair repeats in the table; only the first is kept.
                                odrProductSelection = CType(odtProductSelection.Rows(0), clsDbProductSelection.clsDrProductSelection)
                            End If
                        End Using
                    End Using
                End Using

                conPcs.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataRow: Error retrieving data from table ""ProductSelection"": " & ex.Message, ex)
        End Try

        Return odrProductSelection
    End Function


#Region " GetDataTable Functions "

    ''' <summary>
    ''' Returns every row of ProductSelection in a new typed table; an empty table, not Nothing,
    ''' means there are no rows. The table is not disposed here, so it belongs to the caller.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDbProductSelection.clsDtProductSelection
        Dim odtProductSelection As clsDbProductSelection.clsDtProductSelection

        Try
            Dim strSql As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]" & _
                    " FROM [ProductSelection]"

            Using conPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                conPcs.Open()

                Using comPcs As New SqlClient.SqlCommand(strSql, conPcs)
                    comPcs.CommandTimeout = 30

                    Using odaPcs As New SqlClient.SqlDataAdapter(comPcs)
                        ' The table is assigned only on the success path. Any failure leaves
                        ' through the Catch, which always throws, so the Return below never sees
                        ' an unassigned variable.
                        odtProductSelection = New clsDbProductSelection.clsDtProductSelection()
                        odaPcs.Fill(odtProductSelection)
                    End Using
                End Using

                conPcs.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table ""ProductSelection"": " & ex.Message, ex)
        End Try

        Return odtProductSelection
    End Function ' GetDataTable

    ''' <summary>
    ''' strOrderBy is appended exactly as given after ORDER BY, so it must be complete sort text,
    ''' e.g. "[fldProductSelectionCode] DESC, [fldProductSelectionIndex]". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbProductSelection.clsDtProductSelection
        Dim odtProductSelection As clsDbProductSelection.clsDtProductSelection

        Try
            ' The sort text goes through OrderByTerm and becomes part of the SQL string itself
            ' rather than a parameter, so the column names in it must exist in ProductSelection. A
            ' one-argument call binds to this overload rather than the ParamArray one.
            Dim strSql As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]" & _
                    " FROM [ProductSelection] ORDER BY " & OrderByTerm(strOrderBy)

            Using conPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                conPcs.Open()

                Using comPcs As New SqlClient.SqlCommand(strSql, conPcs)
                    comPcs.CommandTimeout = 30

                    Using odaPcs As New SqlClient.SqlDataAdapter(comPcs)
                        odtProductSelection = New clsDbProductSelection.clsDtProductSelection()
                        odaPcs.Fill(odtProductSelection)
                    End Using
                End Using

                conPcs.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table ""ProductSelection"": " & ex.Message, ex)
        End Try

        Return odtProductSelection
    End Function ' GetDataTableSort

    ''' <summary>
    ''' Returns all rows whose columns equal the given parameters, in a typed table the caller owns.
    ''' A call with no arguments binds to the parameterless GetDataTable; passing an empty array
    ''' here builds the same unfiltered SQL.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbProductSelection.clsDtProductSelection
        Dim odtProductSelection As clsDbProductSelection.clsDtProductSelection

        Try
            Dim strSQL As String
            Dim objParam As SqlClient.SqlParameter
            Dim oaryWhere As New Generic.List(Of String)()

            strSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]" & _
                     " FROM [ProductSelection]"
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                oaryWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next
            If oaryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(oaryWhere.ToArray(), " AND ")
            End If

            Using conPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                conPcs.Open()
                Using comPcs As New SqlClient.SqlCommand(strSQL, conPcs)
                    comPcs.CommandTimeout = 30
                    comPcs.Parameters.AddRange(aspParams)
                    Using odaPcs As New SqlClient.SqlDataAdapter(comPcs)
                        odtProductSelection = New clsDbProductSelection.clsDtProductSelection()
                        ' An empty table comes back when nothing matches, never Nothing.
                        odaPcs.Fill(odtProductSelection)
                    End Using
                End Using
                conPcs.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table ""ProductSelection"": " & ex.Message, ex)
        End Try

        Return odtProductSelection
    End Function ' GetDataTable

    ''' <summary>
    ''' Filters as the ParamArray GetDataTable does, then sorts. With no parameters the statement is
    ''' the full-table SELECT followed by ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbProductSelection.clsDtProductSelection
        Dim odtProductSelection As clsDbProductSelection.clsDtProductSelection

        Try
            Dim strSQL As String
            Dim objParam As SqlClient.SqlParameter
            Dim oaryWhere As New Generic.List(Of String)()

            strSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]" & _
                     " FROM [ProductSelection]"
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                oaryWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next
            If oaryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(oaryWhere.ToArray(), " AND ")
            End If
            ' ORDER BY is added after the WHERE clause; placing it before the WHERE would make the
            ' statement invalid.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using conPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                conPcs.Open()
                Using comPcs As New SqlClient.SqlCommand(strSQL, conPcs)
                    comPcs.CommandTimeout = 30
                    comPcs.Parameters.AddRange(aspParams)
                    Using odaPcs As New SqlClient.SqlDataAdapter(comPcs)
                        odtProductSelection = New clsDbProductSelection.clsDtProductSelection()
                        odaPcs.Fill(odtProductSelection)
                    End Using
                End Using
                conPcs.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table ""ProductSelection"": " & ex.Message, ex)
        End Try

        Return odtProductSelection
    End Function ' GetDataTableSort

    ''' <summary>
    ''' Uses LIKE for string values as GetDataRowLike does, but returns every matching row in a
    ''' table the caller owns. For example, a code value of "%1" returns every row whose code ends
    ''' in 1.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbProductSelection.clsDtProductSelection
        Dim odtProductSelection As clsDbProductSelection.clsDtProductSelection

        Try
            Dim strSQL As String
            Dim objParam As SqlClient.SqlParameter
            Dim oaryWhere As New Generic.List(Of String)()

            strSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]" & _
                     " FROM [ProductSelection]"
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' Types can be mixed. A String @fldProductSelectionCode and an Int32
                ' @fldProductSelectionIndex produce one LIKE condition and one = condition, joined
                ' by AND.
                If TypeOf objParam.Value Is String Then
                    oaryWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    oaryWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next
            If oaryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(oaryWhere.ToArray(), " AND ")
            End If

            Using conPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                conPcs.Open()
                Using comPcs As New SqlClient.SqlCommand(strSQL, conPcs)
                    comPcs.CommandTimeout = 30
                    comPcs.Parameters.AddRange(aspParams)
                    Using odaPcs As New SqlClient.SqlDataAdapter(comPcs)
                        odtProductSelection = New clsDbProductSelection.clsDtProductSelection()
                        odaPcs.Fill(odtProductSelection)
                    End Using
                End Using
                conPcs.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table ""ProductSelection"": " & ex.Message, ex)
        End Try

        Return odtProductSelection
    End Function ' GetDataTableLike

    ''' <summary>
    ''' Combines LIKE filtering with sorting. The ORDER BY text from OrderByTerm follows the WHERE
    ''' clause built from the parameters.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbProductSelection.clsDtProductSelection
        Dim odtProductSelection As clsDbProductSelection.clsDtProductSelection

        Try
            Dim strSQL As String
            Dim objParam As SqlClient.SqlParameter
            Dim oaryWhere As New Generic.List(Of String)()

            strSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]" & _
                     " FROM [ProductSelection]"
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                If TypeOf objParam.Value Is String Then
                    oaryWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    oaryWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next
            If oaryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(oaryWhere.ToArray(), " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using conPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                conPcs.Open()
                Using comPcs As New SqlClient.SqlCommand(strSQL, conPcs)
                    comPcs.CommandTimeout = 30
                    comPcs.Parameters.AddRange(aspParams)
                    Using odaPcs As New SqlClient.SqlDataAdapter(comPcs)
                        odtProductSelection = New clsDbProductSelection.clsDtProductSelection()
                        odaPcs.Fill(odtProductSelection)
                    End Using
                End Using
                conPcs.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table ""ProductSelection"": " & ex.Message, ex)
        End Try

        Return odtProductSelection
    End Function ' GetDataTableLikeSort


    ''' <summary>
    ''' Returns the rows for an exact index and code pair as a table rather than a single row, so a
    ''' caller can see whether more than one row shares the pair. The table is empty when none do.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intfldProductSelectionIndex As Int32 _
            , ByVal strfldProductSelectionCode As String) As clsDbProductSelection.clsDtProductSelection
        Dim odtProductSelection As clsDbProductSelection.clsDtProductSelection

        Try
            Dim strSql As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]" & _
                    " FROM [ProductSelection]" & _
                    " WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

            Using conPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                conPcs.Open()

                Using comPcs As New SqlClient.SqlCommand(strSql, conPcs)
                    comPcs.CommandTimeout = 30
                    ' Parameter types are inferred from the values as in the two-value GetDataRow,
                    ' so a code of Nothing fails the call in the same way.
                    comPcs.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
                    comPcs.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)

                    Using odaPcs As New SqlClient.SqlDataAdapter(comPcs)
                        odtProductSelection = New clsDbProductSelection.clsDtProductSelection()
                        odaPcs.Fill(odtProductSelection)
                    End Using
                End Using

                conPcs.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table ""ProductSelection"": " & ex.Message, ex)
        End Try

        Return odtProductSelection
    End Function ' GetDataTable

    ''' <summary>
    ''' Uses the same fixed two-column filter, with the OrderByTerm text after the WHERE clause. A
    ''' call like GetDataTableSort("[fldProductSelectionCode]", 5, "A1") binds here, since an Int32
    ''' and a String cannot convert to SqlParameter.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
                , ByVal intfldProductSelectionIndex As Int32 _
                , ByVal strfldProductSelectionCode As String) As clsDbProductSelection.clsDtProductSelection
        Dim odtProductSelection As clsDbProductSelection.clsDtProductSelection

        Try
            Dim strSql As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]" & _
                    " FROM [ProductSelection]" & _
                    " WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode" & _
                    " ORDER BY " & OrderByTerm(strOrderBy)

            Using conPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                conPcs.Open()

                Using comPcs As New SqlClient.SqlCommand(strSql, conPcs)
                    comPcs.CommandTimeout = 30
                    comPcs.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
                    comPcs.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)

                    Using odaPcs As New SqlClient.SqlDataAdapter(comPcs)
                        odtProductSelection = New clsDbProductSelection.clsDtProductSelection()
                        odaPcs.Fill(odtProductSelection)
                    End Using
                End Using

                conPcs.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataTable: Error retrieving data from table ""ProductSelection"": " & ex.Message, ex)
        End Try

        Return odtProductSelection
    End Function ' GetDataTableSort

#End Region

#Region " GetDataSet Functions "

    ''' <summary>
    ''' Fills a new clsDsProductSelection with every row of ProductSelection and returns it to the
    ''' caller. An empty table inside it, not Nothing, means there are no rows.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet() As clsDsProductSelection
        Dim odsProductSelection As clsDsProductSelection

        Try
            Dim strSql As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]" & _
                    " FROM [ProductSelection]"

            Using conPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                conPcs.Open()

                Using comPcs As New SqlClient.SqlCommand(strSql, conPcs)
                    comPcs.CommandTimeout = 30

                    Using odaPcs As New SqlClient.SqlDataAdapter(comPcs)
                        odsProductSelection = New clsDsProductSelection()
                        ' The name tells Fill which DataTable to load. If the data set already
                        ' defines a table called ProductSelection the rows go there; otherwise
                        ' Fill adds a table of that name, so callers read the rows through that
                        ' name.
                        odaPcs.Fill(odsProductSelection, "ProductSelection")
                    End Using
                End Using

                conPcs.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataSet: Error retrieving data from table ""ProductSelection"": " & ex.Message, ex)
        End Try

        Return odsProductSelection
    End Function

    ''' <summary>
    ''' Returns the data set form of the sorted read, with no filter and with the OrderByTerm text
    ''' placed after ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsProductSelection
        Dim odsProductSelection As clsDsProductSelection

        Try
            Dim strSql As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]" & _
                    " FROM [ProductSelection] ORDER BY " & OrderByTerm(strOrderBy)

            Using conPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                conPcs.Open()

                Using comPcs As New SqlClient.SqlCommand(strSql, conPcs)
                    comPcs.CommandTimeout = 30

                    Using odaPcs As New SqlClient.SqlDataAdapter(comPcs)
                        odsProductSelection = New clsDsProductSelection()
                        odaPcs.Fill(odsProductSelection, "ProductSelection")
                    End Using
                End Using

                conPcs.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataSet: Error retrieving data from table ""ProductSelection"": " & ex.Message, ex)
        End Try

        Return odsProductSelection
    End Function

    ''' <summary>
    ''' Returns the data set form filtered by equality, with rows in the ProductSelection table as
    ''' above. A call with no arguments binds to the parameterless GetDataSet.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProductSelection
        Dim odsProductSelection As clsDsProductSelection

        Try
            Dim strSQL As String
            Dim objParam As SqlClient.SqlParameter
            Dim oaryWhere As New Generic.List(Of String)()

            strSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]" & _
                     " FROM [ProductSelection]"
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                oaryWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next
            If oaryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(oaryWhere.ToArray(), " AND ")
            End If

            Using conPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                conPcs.Open()
                Using comPcs As New SqlClient.SqlCommand(strSQL, conPcs)
                    comPcs.CommandTimeout = 30
                    comPcs.Parameters.AddRange(aspParams)
                    Using odaPcs As New SqlClient.SqlDataAdapter(comPcs)
                        odsProductSelection = New clsDsProductSelection()
                        ' Rows land in the table named ProductSelection, created by Fill if the
                        ' data set does not already define it.
                        odaPcs.Fill(odsProductSelection, "ProductSelection")
                    End Using
                End Using
                conPcs.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataSet: Error retrieving data from table ""ProductSelection"": " & ex.Message, ex)
        End Try

        Return odsProductSelection
    End Function

    ''' <summary>
    ''' Returns the data set form with equality filters and sorting. An empty ParamArray gives the
    ''' whole table in sorted order.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProductSelection
        Dim odsProductSelection As clsDsProductSelection

        Try
            Dim strSQL As String
            Dim objParam As SqlClient.SqlParameter
            Dim oaryWhere As New Generic.List(Of String)()

            strSQL = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription]" & _
                     " FROM [ProductSelection]"
            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                oaryWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next
            If oaryWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(oaryWhere.ToArray(), " AND ")
            End If
            ' The sort text is appended last so that it follows any WHERE clause built above.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using conPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                conPcs.Open()
                Using comPcs As New SqlClient.SqlCommand(strSQL, conPcs)
                    comPcs.CommandTimeout = 30
                    comPcs.Parameters.AddRange(aspParams)
                    Using odaPcs As New SqlClient.SqlDataAdapter(comPcs)
                        odsProductSelection = New clsDsProductSelection()
                        odaPcs.Fill(odsProductSelection, "ProductSelection")
                    End Using
                End Using
                conPcs.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataSet: Error retrieving data from table ""ProductSelection"": " & ex.Message, ex)
        End Try

        Return odsProductSelection
    End Function


#End Region

End Class
