' Reads rows of the MSAAdjDays table (its fldMSAAdjDay and fldMSAAdjValue columns) into one of
' three shapes: a typed clsDtMSAAdjDays table, a single clsDrMSAAdjDays row, or a typed
' clsDsMSAAdjDays data set. Every method follows the same steps: it builds the SELECT text, opens
' a new connection from modGlobals.Connection.PcsConnectionString, runs the query through a
' SqlDataAdapter with a 30 second timeout, and returns the filled result. The ParamArray overloads
' turn each SqlParameter name into a WHERE term, and the terms are joined with AND. The Like
' variants use LIKE for string values, and the Sort variants append an ORDER BY built by
' OrderByTerm. No state is shared between calls. A ThreadAbortException passes through unchanged,
' and any other failure is wrapped in an ApplicationException.
Imports System.Data.SqlClient
Imports PlantControlSystemManager.modGlobals


Partial Friend NotInheritable Class clsDbMSAAdjDays

#Region " Public Shared Methods "

    ''' <summary>
    ''' Looks up rows by the fldMSAAdjDay key and returns the first matching row, or Nothing when no
    ''' row matches, so callers must check for Nothing before reading fields.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intfldMSAAdjDay As Integer) As clsDrMSAAdjDays

        Dim drReturn As clsDrMSAAdjDays = Nothing

        Try

            ' The key is passed as the @fldMSAAdjDay parameter rather than concatenated into the
            ' text, so the value never changes the SQL text.
            Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays] WHERE [fldMSAAdjDay] = @fldMSAAdjDay"

            ' Each call opens its own connection and disposes it at End Using, so no connection is
            ' held between calls.
            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSQL, cnn)
                    ' This is the number of seconds the command may run before the provider throws
                    ' a timeout, which the catch below wraps like any other failure.
                    cmd.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Integer argument, so the key goes
                    ' to the server as an int.
                    cmd.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)

                    Using da As New SqlDataAdapter(cmd)

                        ' The typed table supplies the column schema that the adapter fills, and
                        ' its rows are clsDrMSAAdjDays, which the cast below relies on.
                        Using dt As New clsDtMSAAdjDays
                            da.Fill(dt)

                            ' If the key matches several rows, only the first row the server
                            ' returns is kept; with zero rows drReturn stays Nothing.
                            If (dt.Rows.Count > 0) Then drReturn = CType(dt.Rows(0), clsDrMSAAdjDays)
                        End Using

                    End Using

                End Using

                ' Dispose at the end of the Using block would also close the connection; this call
                ' runs only when Fill has succeeded.
                cnn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not reported as a data error by
            ' the catch below.
            Throw

        Catch ex As Exception
            ' Every other failure, from opening the connection to filling the table, becomes an
            ' ApplicationException that names the method and the table, with the original error
            ' kept as InnerException for the caller to inspect.
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataRow: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)

        End Try

        ' This is reached only when nothing was thrown, so the result is either a row or Nothing
        ' for no match.
        Return (drReturn)

    End Function

    ''' <summary>
    ''' Returns every row of MSAAdjDays with no filter and no ORDER BY, so the row order is whatever
    ''' the server returns.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtMSAAdjDays

        Dim dtReturn As clsDtMSAAdjDays

        Try

            Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30

                    Using da As New SqlDataAdapter(cmd)
                        ' The table is created only after the adapter exists; if anything earlier
                        ' throws, the method leaves through the catch and never returns dtReturn.
                        dtReturn = New clsDtMSAAdjDays
                        ' Fill adds one row per result record to the empty typed table; an empty
                        ' MSAAdjDays table gives a table with zero rows, not Nothing.
                        da.Fill(dtReturn)
                    End Using

                End Using

                cnn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)

        End Try

        Return (dtReturn)

    End Function

    ''' <summary>
    ''' Returns all rows, sorted by the ORDER BY text that OrderByTerm builds from strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtMSAAdjDays

        Dim dtReturn As clsDtMSAAdjDays

        Try

            ' strOrderBy goes into the SQL text unchanged, so it must be a valid ORDER BY list
            ' for this table, such as "[fldMSAAdjDay] DESC".
            Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays] ORDER BY " & OrderByTerm(strOrderBy)

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30

                    Using da As New SqlDataAdapter(cmd)
                        dtReturn = New clsDtMSAAdjDays
                        da.Fill(dtReturn)
                    End Using

                End Using

                cnn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)

        End Try

        Return (dtReturn)

    End Function

    ''' <summary>
    ''' Filters by equality on one column per parameter, using each parameter name minus its '@' as
    ''' the column name. With no parameters the WHERE clause is left off and every row is returned.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtMSAAdjDays

        Dim dtReturn As clsDtMSAAdjDays

        Try

            ' Collects one "[column] = @name" term per parameter; the terms are later joined with
            ' AND, so a row must match all of them.
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
            Dim par As SqlParameter

            For Each par In aspParams
                ' The name serves both as the placeholder in the SQL text and, once stripped, as
                ' the column name. A name without '@' is therefore rejected here, before any
                ' connection is opened.
                If (Not (par.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so "@fldMSAAdjValue" gives
                ' "[fldMSAAdjValue] = @fldMSAAdjValue". The stripped name must be a column of
                ' MSAAdjDays or the server rejects the query.
                lstWhere.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next par
            If (lstWhere.Count > 0) Then
                ' For example, the two parameters "@fldMSAAdjDay" and "@fldMSAAdjValue" produce
                ' "WHERE [fldMSAAdjDay] = @fldMSAAdjDay AND [fldMSAAdjValue] = @fldMSAAdjValue".
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are added to this command, so none of
                    ' them may already belong to another command's parameter collection.
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        dtReturn = New clsDtMSAAdjDays
                        da.Fill(dtReturn)
                    End Using

                End Using

                cnn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)

        End Try

        Return (dtReturn)

    End Function

    ''' <summary>
    ''' Applies the same equality filter as GetDataTable(ParamArray), then an ORDER BY. strOrderBy
    ''' comes first because a ParamArray must be the last parameter.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSAAdjDays

        Dim dtReturn As clsDtMSAAdjDays

        Try

            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
            Dim par As SqlParameter

            For Each par In aspParams
                If (Not (par.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                lstWhere.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next par
            If (lstWhere.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' ORDER BY has to end the statement, so it is appended only after all WHERE terms have
            ' been added.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' The parameters are attached after the SQL text is final, and the
                    ' placeholders in the text are matched to them by name.
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        dtReturn = New clsDtMSAAdjDays
                        da.Fill(dtReturn)
                    End Using

                End Using

                cnn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)

        End Try

        Return (dtReturn)

    End Function

    ''' <summary>
    ''' Works like GetDataTable(ParamArray), but a parameter whose Value is a String is compared
    ''' with LIKE, so the caller puts any wildcards in the value; all other values still use
    ''' equality.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtMSAAdjDays

        Dim dtReturn As clsDtMSAAdjDays

        Try

            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
            Dim par As SqlParameter

            For Each par In aspParams
                If (Not (par.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                ' The test is on the runtime type of Value, so "1%" gives "[col] LIKE @col" while
                ' the Integer 3 gives "[col] = @col". A string containing % or _ is read as a
                ' pattern, not as literal text.
                If (TypeOf par.Value Is String) Then
                    lstWhere.Add("[" & par.ParameterName.Trim("@"c) & "] LIKE " & par.ParameterName)
                Else
                    lstWhere.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next par
            If (lstWhere.Count > 0) Then
                ' For example, "@fldMSAAdjDay" = 3 with "@fldMSAAdjValue" = "1%" gives "WHERE
                ' [fldMSAAdjDay] = @fldMSAAdjDay AND [fldMSAAdjValue] LIKE @fldMSAAdjValue".
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        dtReturn = New clsDtMSAAdjDays
                        da.Fill(dtReturn)
                    End Using

                End Using

                cnn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)

        End Try

        Return (dtReturn)

    End Function

    ''' <summary>
    ''' Combines the LIKE-for-strings filter of GetDataTableLike with the ORDER BY of the Sort
    ''' overloads.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSAAdjDays

        Dim dtReturn As clsDtMSAAdjDays

        Try

            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
            Dim par As SqlParameter

            For Each par In aspParams
                If (Not (par.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                ' Makes the same per-parameter choice as GetDataTableLike: String values use LIKE,
                ' and all others use equality.
                If (TypeOf par.Value Is String) Then
                    lstWhere.Add("[" & par.ParameterName.Trim("@"c) & "] LIKE " & par.ParameterName)
                Else
                    lstWhere.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next par
            If (lstWhere.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' The ORDER BY is added only after every WHERE term, as the statement requires.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        dtReturn = New clsDtMSAAdjDays
                        da.Fill(dtReturn)
                    End Using

                End Using

                cnn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)

        End Try

        Return (dtReturn)

    End Function

    ''' <summary>
    ''' Returns the rows whose fldMSAAdjDay equals the key as a table, which may hold zero, one or
    ''' more rows. GetDataRow instead returns a single row or Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intfldMSAAdjDay As Integer) As clsDtMSAAdjDays

        Dim dtReturn As clsDtMSAAdjDays

        Try

            Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays] WHERE [fldMSAAdjDay] = @fldMSAAdjDay"

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' This is the same typed parameter as in GetDataRow, so the query text does
                    ' not vary with the key.
                    cmd.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)

                    Using da As New SqlDataAdapter(cmd)
                        dtReturn = New clsDtMSAAdjDays
                        da.Fill(dtReturn)
                    End Using

                End Using

                cnn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)

        End Try

        Return (dtReturn)

    End Function

    ''' <summary>
    ''' Applies the key filter plus an ORDER BY; the ordering only matters when the key matches more
    ''' than one row.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intfldMSAAdjDay As Integer) As clsDtMSAAdjDays

        Dim dtReturn As clsDtMSAAdjDays

        Try

            ' The WHERE clause is fixed here, so the ORDER BY built from strOrderBy is the only
            ' part of the text that varies between calls.
            Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays] WHERE [fldMSAAdjDay] = @fldMSAAdjDay ORDER BY " & OrderByTerm(strOrderBy)

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@fldMSAAdjDay", intfldMSAAdjDay)

                    Using da As New SqlDataAdapter(cmd)
                        dtReturn = New clsDtMSAAdjDays
                        da.Fill(dtReturn)
                    End Using

                End Using

                cnn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataTable: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)

        End Try

        Return (dtReturn)

    End Function

    ''' <summary>
    ''' Returns all rows inside a new typed data set instead of a bare table.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsMSAAdjDays

        Dim dsReturn As clsDsMSAAdjDays

        Try

            Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30

                    Using da As New SqlDataAdapter(cmd)
                        dsReturn = New clsDsMSAAdjDays
                        ' Fill with a source table name loads the rows into the data set's table
                        ' called "MSAAdjDays", creating that table if the data set has none by
                        ' that name.
                        da.Fill(dsReturn, "MSAAdjDays")
                    End Using

                End Using

                cnn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)

        End Try

        Return (dsReturn)

    End Function

    ''' <summary>
    ''' Works like GetDataTableSort but fills a data set: all rows, ordered by the OrderByTerm text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsMSAAdjDays

        Dim dsReturn As clsDsMSAAdjDays

        Try

            Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays] ORDER BY " & OrderByTerm(strOrderBy)

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30

                    Using da As New SqlDataAdapter(cmd)
                        dsReturn = New clsDsMSAAdjDays
                        ' Uses the same table name as GetDataSet, so the sorted and unsorted calls
                        ' both fill the same table of the typed set.
                        da.Fill(dsReturn, "MSAAdjDays")
                    End Using

                End Using

                cnn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)

        End Try

        Return (dsReturn)

    End Function

    ''' <summary>
    ''' Works like GetDataTable(ParamArray) but fills a data set: equality terms are joined with
    ''' AND, and every row is returned when no parameters are given.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAAdjDays

        Dim dsReturn As clsDsMSAAdjDays

        Try

            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
            Dim par As SqlParameter

            For Each par In aspParams
                If (Not (par.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                ' Builds the same "[column] = @name" term as the table overloads, so the name must
                ' keep its leading '@'.
                lstWhere.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next par
            If (lstWhere.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        dsReturn = New clsDsMSAAdjDays
                        da.Fill(dsReturn, "MSAAdjDays")
                    End Using

                End Using

                cnn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)

        End Try

        Return (dsReturn)

    End Function

    ''' <summary>
    ''' Works like GetDataTableSort(String, ParamArray) but fills a data set: the equality filter
    ''' first, then the ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAAdjDays

        Dim dsReturn As clsDsMSAAdjDays

        Try

            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
            Dim par As SqlParameter

            For Each par In aspParams
                If (Not (par.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                lstWhere.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next par
            If (lstWhere.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' Appended after the WHERE terms, because ORDER BY must end the statement.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        dsReturn = New clsDsMSAAdjDays
                        da.Fill(dsReturn, "MSAAdjDays")
                    End Using

                End Using

                cnn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)

        End Try

        Return (dsReturn)

    End Function

    ''' <summary>
    ''' Works like GetDataTableLike but fills a data set: LIKE for String values, equality for
    ''' others.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAAdjDays

        Dim dsReturn As clsDsMSAAdjDays

        Try

            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
            Dim par As SqlParameter

            For Each par In aspParams
                If (Not (par.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                ' String values give LIKE terms, so any wildcards must already be in the value;
                ' all other values give equality terms.
                If (TypeOf par.Value Is String) Then
                    lstWhere.Add("[" & par.ParameterName.Trim("@"c) & "] LIKE " & par.ParameterName)
                Else
                    lstWhere.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next par
            If (lstWhere.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        dsReturn = New clsDsMSAAdjDays
                        da.Fill(dsReturn, "MSAAdjDays")
                    End Using

                End Using

                cnn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)

        End Try

        Return (dsReturn)

    End Function

    ''' <summary>
    ''' Works like GetDataTableLikeSort but fills a data set: LIKE for strings, equality otherwise,
    ''' then ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAAdjDays

        Dim dsReturn As clsDsMSAAdjDays

        Try

            Dim lstWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldMSAAdjDay], [fldMSAAdjValue] FROM [MSAAdjDays]"
            Dim par As SqlParameter

            For Each par In aspParams
                If (Not (par.ParameterName.StartsWith("@"))) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                End If
                If (TypeOf par.Value Is String) Then
                    lstWhere.Add("[" & par.ParameterName.Trim("@"c) & "] LIKE " & par.ParameterName)
                Else
                    lstWhere.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next par
            If (lstWhere.Count > 0) Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If

            ' The sort text is appended last, after the AND-joined terms, so a missing WHERE
            ' clause does not change its position.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        dsReturn = New clsDsMSAAdjDays
                        ' Every data set overload fills the same "MSAAdjDays" table name, so
                        ' callers read results from that table whichever overload they use.
                        da.Fill(dsReturn, "MSAAdjDays")
                    End Using

                End Using

                cnn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataSet: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)

        End Try

        Return (dsReturn)

    End Function

#End Region

End Class
