' Reads rows of the BatchFile table into the typed containers clsDtBatchFile and clsDsBatchFile.
' Each select method builds a SELECT over the same five columns and may add a WHERE clause built
' from the caller's SqlParameter names and an ORDER BY clause. It then opens its own connection
' from Connection.PcsConnectionString, fills a new container through a SqlDataAdapter and returns
' it. Column names taken from parameter names and sort text are checked by CheckedColumn and
' CheckedOrderBy against a fixed column set before they are joined into the SQL, and values reach
' the server only as parameters. The methods share no mutable state, so they can be called in any
' order.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchFile

#Region " Methods - Select "
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchFile
        Dim lobjDt As clsDtBatchFile
        Try
            Dim lstrWhere As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"
            Dim sp As SqlParameter
            For Each sp In aspParams
                ' The parameter name is written into the SQL text unchanged as its placeholder, so
                ' it must carry the leading '@' to be a valid T-SQL variable reference; a bare
                ' name is rejected here instead of producing broken SQL.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Trim("@"c) turns "@fldBatchID" into "fldBatchID" for the column side.
                ' CheckedColumn throws for any name outside the five known columns, so only
                ' whitelisted identifiers are concatenated, and the brackets quote them.
                lstrWhere.Add("[" & CheckedColumn(sp.ParameterName.Trim("@"c)) & "] = " & sp.ParameterName)
            Next
            ' Joining with " AND " means a row must match every condition. An empty list leaves
            ' the query without a WHERE, so the whole table is read.
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            ' ORDER BY must follow WHERE in T-SQL. CheckedOrderBy returns the text unchanged when
            ' it is valid and throws otherwise, before any connection is opened.
            strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            ' Each call opens and owns its own connection. The Using block disposes it even when
            ' Fill throws, so the explicit Close below runs only on the success path.
            Using lcnData As New SqlConnection(Connection.PcsConnectionString)
                lcnData.Open()
                Using lcmSelect As New SqlCommand(strSql, lcnData)
                    ' The 30-second limit applies to this command; exceeding it raises a
                    ' SqlException, which the general catch below wraps.
                    lcmSelect.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to this command.
                    ' SqlClient refuses a parameter that already belongs to another command's
                    ' collection, so callers should build fresh parameters for each call.
                    lcmSelect.Parameters.AddRange(aspParams)
                    Using ldaData As New SqlDataAdapter(lcmSelect)
                        lobjDt = New clsDtBatchFile
                        ' The connection is already open, so Fill leaves it open and the Using
                        ' block closes it. When no rows match, the result is an empty table, not
                        ' Nothing.
                        ldaData.Fill(lobjDt)
                    End Using
                End Using
                lcnData.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' SQL errors, timeouts and validation failures, such as a bad column or sort text, all
            ' surface to callers as ApplicationException, with the original kept as the inner
            ' exception.
            Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & exp.Message, exp)
        End Try
        ' lobjDt is assigned only inside the Using block. Every failure leaves through a Throw, so
        ' reaching this Return means Fill completed.
        Return lobjDt
    End Function

    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchFile
        Dim lobjDt As clsDtBatchFile
        Try
            Dim lstrWhere As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"
            Dim sp As SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The test looks at the runtime type of Value. A Nothing or DBNull value is not a
                ' String and takes the '=' branch, and under the default ANSI_NULLS setting '=
                ' NULL' matches no rows.
                If TypeOf (sp.Value) Is String Then
                    lstrWhere.Add("[" & CheckedColumn(sp.ParameterName.Trim("@"c)) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhere.Add("[" & CheckedColumn(sp.ParameterName.Trim("@"c)) & "] = " & sp.ParameterName)
                End If
            Next
            ' An empty parameter list skips the WHERE, so all rows come back.
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            Using lcnData As New SqlConnection(Connection.PcsConnectionString)
                lcnData.Open()
                Using lcmSelect As New SqlCommand(strSql, lcnData)
                    lcmSelect.CommandTimeout = 30
                    lcmSelect.Parameters.AddRange(aspParams)
                    Using ldaData As New SqlDataAdapter(lcmSelect)
                        lobjDt = New clsDtBatchFile
                        ldaData.Fill(lobjDt)
                    End Using
                End Using
                lcnData.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & exp.Message, exp)
        End Try
        Return lobjDt
    End Function

    ''' <summary>
    ''' Combines the LIKE-or-equality filter of GetDataTableLike with a validated ORDER BY. For
    ''' example, "fldBatchID, fldBatchFileName ASC" sorts by batch and then by name within each
    ''' batch.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchFile
        Dim lobjDt As clsDtBatchFile
        Try
            Dim lstrWhere As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"
            Dim sp As SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf (sp.Value) Is String Then
                    lstrWhere.Add("[" & CheckedColumn(sp.ParameterName.Trim("@"c)) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhere.Add("[" & CheckedColumn(sp.ParameterName.Trim("@"c)) & "] = " & sp.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            ' The parameter names are validated in the loop above before the sort text is checked,
            ' so a bad parameter is reported first.
            strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using lcnData As New SqlConnection(Connection.PcsConnectionString)
                lcnData.Open()
                Using lcmSelect As New SqlCommand(strSql, lcnData)
                    lcmSelect.CommandTimeout = 30
                    lcmSelect.Parameters.AddRange(aspParams)
                    Using ldaData As New SqlDataAdapter(lcmSelect)
                        lobjDt = New clsDtBatchFile
                        ldaData.Fill(lobjDt)
                    End Using
                End Using
                lcnData.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & exp.Message, exp)
        End Try
        Return lobjDt
    End Function

    ''' <summary>
    ''' Looks up rows by fldBatchFileID alone, using fixed SQL with no dynamic parts. A key with no
    ''' match gives an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngfldBatchFileID As Long) As clsDtBatchFile
        Dim lobjDt As clsDtBatchFile
        Try
            Dim strSql As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile] WHERE [fldBatchFileID] = @fldBatchFileID"
            Using lcnData As New SqlConnection(Connection.PcsConnectionString)
                lcnData.Open()
                Using lcmSelect As New SqlCommand(strSql, lcnData)
                    lcmSelect.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, which is bigint.
                    lcmSelect.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
                    Using ldaData As New SqlDataAdapter(lcmSelect)
                        lobjDt = New clsDtBatchFile
                        ldaData.Fill(lobjDt)
                    End Using
                End Using
                lcnData.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & exp.Message, exp)
        End Try
        Return lobjDt
    End Function

    ''' <summary>
    ''' A Long second argument binds to this overload rather than to the ParamArray one. The sort
    ''' text is validated while the SQL string is built, so an invalid sort throws before
    ''' connecting.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldBatchFileID As Long) As clsDtBatchFile
        Dim lobjDt As clsDtBatchFile
        Try
            Dim strSql As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile] WHERE [fldBatchFileID] = @fldBatchFileID ORDER BY " & CheckedOrderBy(strOrderBy)
            Using lcnData As New SqlConnection(Connection.PcsConnectionString)
                lcnData.Open()
                Using lcmSelect As New SqlCommand(strSql, lcnData)
                    lcmSelect.CommandTimeout = 30
                    lcmSelect.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
                    Using ldaData As New SqlDataAdapter(lcmSelect)
                        lobjDt = New clsDtBatchFile
                        ldaData.Fill(lobjDt)
                    End Using
                End Using
                lcnData.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & exp.Message, exp)
        End Try
        Return lobjDt
    End Function

    ''' <summary>
    ''' Reads the entire table unfiltered and unsorted into a new typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsBatchFile
        Dim lobjDs As clsDsBatchFile
        Try
            Dim strSql As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"
            Using lcnData As New SqlConnection(Connection.PcsConnectionString)
                lcnData.Open()
                Using lcmSelect As New SqlCommand(strSql, lcnData)
                    lcmSelect.CommandTimeout = 30
                    Using ldaData As New SqlDataAdapter(lcmSelect)
                        lobjDs = New clsDsBatchFile
                        ' The table name "BatchFile" tells Fill which DataTable in the dataset
                        ' receives the rows. If the dataset has no table by that name, Fill
                        ' creates one.
                        ldaData.Fill(lobjDs, "BatchFile")
                    End Using
                End Using
                lcnData.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & exp.Message, exp)
        End Try
        Return lobjDs
    End Function

    ''' <summary>
    ''' Reads the whole table with a validated ORDER BY and no WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsBatchFile
        Dim lobjDs As clsDsBatchFile
        Try
            Dim strSql As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile] ORDER BY " & CheckedOrderBy(strOrderBy)
            Using lcnData As New SqlConnection(Connection.PcsConnectionString)
                lcnData.Open()
                Using lcmSelect As New SqlCommand(strSql, lcnData)
                    lcmSelect.CommandTimeout = 30
                    Using ldaData As New SqlDataAdapter(lcmSelect)
                        lobjDs = New clsDsBatchFile
                        ldaData.Fill(lobjDs, "BatchFile")
                    End Using
                End Using
                lcnData.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & exp.Message, exp)
        End Try
        Return lobjDs
    End Function

    ''' <summary>
    ''' Equality filter as in GetDataTableSort, but without sorting and returning the dataset. A
    ''' call with no arguments resolves to the parameterless GetDataSet, not to this overload.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchFile
        Dim lobjDs As clsDsBatchFile
        Try
            Dim lstrWhere As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"
            Dim sp As SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Each parameter becomes "[column] = @column", with the column checked against the
                ' whitelist.
                lstrWhere.Add("[" & CheckedColumn(sp.ParameterName.Trim("@"c)) & "] = " & sp.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            Using lcnData As New SqlConnection(Connection.PcsConnectionString)
                lcnData.Open()
                Using lcmSelect As New SqlCommand(strSql, lcnData)
                    lcmSelect.CommandTimeout = 30
                    lcmSelect.Parameters.AddRange(aspParams)
                    Using ldaData As New SqlDataAdapter(lcmSelect)
                        lobjDs = New clsDsBatchFile
                        ' The rows go into the dataset's "BatchFile" table, matching the other
                        ' dataset readers.
                        ldaData.Fill(lobjDs, "BatchFile")
                    End Using
                End Using
                lcnData.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & exp.Message, exp)
        End Try
        Return lobjDs
    End Function

    ''' <summary>
    ''' Equality filter plus validated ORDER BY, returned as a dataset. With no parameters it is
    ''' equivalent to GetDataSetSort(strOrderBy).
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchFile
        Dim lobjDs As clsDsBatchFile
        Try
            Dim lstrWhere As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"
            Dim sp As SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstrWhere.Add("[" & CheckedColumn(sp.ParameterName.Trim("@"c)) & "] = " & sp.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            ' An empty or malformed strOrderBy throws here, inside the Try, and is therefore
            ' wrapped as an ApplicationException.
            strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using lcnData As New SqlConnection(Connection.PcsConnectionString)
                lcnData.Open()
                Using lcmSelect As New SqlCommand(strSql, lcnData)
                    lcmSelect.CommandTimeout = 30
                    lcmSelect.Parameters.AddRange(aspParams)
                    Using ldaData As New SqlDataAdapter(lcmSelect)
                        lobjDs = New clsDsBatchFile
                        ldaData.Fill(lobjDs, "BatchFile")
                    End Using
                End Using
                lcnData.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & exp.Message, exp)
        End Try
        Return lobjDs
    End Function

    ''' <summary>
    ''' String values use LIKE and other values use '=', as in GetDataTableLike, but the rows are
    ''' returned in a dataset without sorting.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchFile
        Dim lobjDs As clsDsBatchFile
        Try
            Dim lstrWhere As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"
            Dim sp As SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' An integer or Boolean parameter always takes the '=' branch, so numeric columns
                ' are never pattern-matched.
                If TypeOf (sp.Value) Is String Then
                    lstrWhere.Add("[" & CheckedColumn(sp.ParameterName.Trim("@"c)) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhere.Add("[" & CheckedColumn(sp.ParameterName.Trim("@"c)) & "] = " & sp.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            Using lcnData As New SqlConnection(Connection.PcsConnectionString)
                lcnData.Open()
                Using lcmSelect As New SqlCommand(strSql, lcnData)
                    lcmSelect.CommandTimeout = 30
                    lcmSelect.Parameters.AddRange(aspParams)
                    Using ldaData As New SqlDataAdapter(lcmSelect)
                        lobjDs = New clsDsBatchFile
                        ldaData.Fill(lobjDs, "BatchFile")
                    End Using
                End Using
                lcnData.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & exp.Message, exp)
        End Try
        Return lobjDs
    End Function

    ''' <summary>
    ''' LIKE-or-equality filter followed by a validated sort, filling the dataset's "BatchFile"
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchFile
        Dim lobjDs As clsDsBatchFile
        Try
            Dim lstrWhere As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"
            Dim sp As SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If TypeOf (sp.Value) Is String Then
                    lstrWhere.Add("[" & CheckedColumn(sp.ParameterName.Trim("@"c)) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhere.Add("[" & CheckedColumn(sp.ParameterName.Trim("@"c)) & "] = " & sp.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            ' The sort is appended after the WHERE, so the filter applies before ordering.
            strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using lcnData As New SqlConnection(Connection.PcsConnectionString)
                lcnData.Open()
                Using lcmSelect As New SqlCommand(strSql, lcnData)
                    lcmSelect.CommandTimeout = 30
                    lcmSelect.Parameters.AddRange(aspParams)
                    Using ldaData As New SqlDataAdapter(lcmSelect)
                        lobjDs = New clsDsBatchFile
                        ldaData.Fill(lobjDs, "BatchFile")
                    End Using
                End Using
                lcnData.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & exp.Message, exp)
        End Try
        Return lobjDs
    End Function

    ''' <summary>
    ''' Key lookup into a dataset. The SQL and parameter are identical to GetDataTable(Long); only
    ''' the container type differs.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngfldBatchFileID As Long) As clsDsBatchFile
        Dim lobjDs As clsDsBatchFile
        Try
            Dim strSql As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile] WHERE [fldBatchFileID] = @fldBatchFileID"
            Using lcnData As New SqlConnection(Connection.PcsConnectionString)
                lcnData.Open()
                Using lcmSelect As New SqlCommand(strSql, lcnData)
                    lcmSelect.CommandTimeout = 30
                    lcmSelect.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
                    Using ldaData As New SqlDataAdapter(lcmSelect)
                        lobjDs = New clsDsBatchFile
                        ldaData.Fill(lobjDs, "BatchFile")
                    End Using
                End Using
                lcnData.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & exp.Message, exp)
        End Try
        Return lobjDs
    End Function

    ''' <summary>
    ''' Key lookup with a validated sort. The sort text is checked before the connection opens.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldBatchFileID As Long) As clsDsBatchFile
        Dim lobjDs As clsDsBatchFile
        Try
            Dim strSql As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile] WHERE [fldBatchFileID] = @fldBatchFileID ORDER BY " & CheckedOrderBy(strOrderBy)
            Using lcnData As New SqlConnection(Connection.PcsConnectionString)
                lcnData.Open()
                Using lcmSelect As New SqlCommand(strSql, lcnData)
                    lcmSelect.CommandTimeout = 30
                    lcmSelect.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
                    Using ldaData As New SqlDataAdapter(lcmSelect)
                        lobjDs = New clsDsBatchFile
                        ldaData.Fill(lobjDs, "BatchFile")
                    End Using
                End Using
                lcnData.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbBatchFile.GetDataSet: Error retrieving data from table ""BatchFile"": " & exp.Message, exp)
        End Try
        Return lobjDs
    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet(Long). Only the prefix of the wrapped error message
    ''' differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal lngfldBatchFileID As Long) As clsDsBatchFile
        Dim lobjDs As clsDsBatchFile
        Try
            Dim strSql As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile] WHERE [fldBatchFileID] = @fldBatchFileID"
            Using lcnData As New SqlConnection(Connection.PcsConnectionString)
                lcnData.Open()
                Using lcmSelect As New SqlCommand(strSql, lcnData)
                    lcmSelect.CommandTimeout = 30
                    ' The parameter name here must match the @fldBatchFileID placeholder in the
                    ' SQL text exactly.
                    lcmSelect.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
                    Using ldaData As New SqlDataAdapter(lcmSelect)
                        lobjDs = New clsDsBatchFile
                        ldaData.Fill(lobjDs, "BatchFile")
                    End Using
                End Using
                lcnData.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbBatchFile.GetRecord: Error retrieving data from table ""BatchFile"": " & exp.Message, exp)
        End Try
        Return lobjDs
    End Function

    ''' <summary>
    ''' Equality filter into a dataset. There is no parameterless GetRecord, so a call with no
    ''' arguments binds here and returns the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchFile
        Dim lobjDs As clsDsBatchFile
        Try
            Dim lstrWhere As List(Of String) = New List(Of String)
            Dim strSql As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], [fldBatchFileDescription] FROM [BatchFile]"
            Dim sp As SqlParameter
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                lstrWhere.Add("[" & CheckedColumn(sp.ParameterName.Trim("@"c)) & "] = " & sp.ParameterName)
            Next
            ' With several parameters every condition must hold, so a record must match all given
            ' column values.
            If lstrWhere.Count > 0 Then strSql &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            Using lcnData As New SqlConnection(Connection.PcsConnectionString)
                lcnData.Open()
                Using lcmSelect As New SqlCommand(strSql, lcnData)
                    lcmSelect.CommandTimeout = 30
                    lcmSelect.Parameters.AddRange(aspParams)
                    Using ldaData As New SqlDataAdapter(lcmSelect)
                        lobjDs = New clsDsBatchFile
                        ldaData.Fill(lobjDs, "BatchFile")
                    End Using
                End Using
                lcnData.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbBatchFile.GetRecord: Error retrieving data from table ""BatchFile"": " & exp.Message, exp)
        End Try
        Return lobjDs
    End Function

#End Region

#Region " Methods - Checks "
    ''' <summary>
    ''' Whitelist of the five selectable columns, compared case-insensitively. It is built once for
    ''' the class and only read afterwards.
    ''' </summary>
    Private Shared ReadOnly mhsBatchFileColumns As New HashSet(Of String)(New String() {"fldBatchFileID", "fldBatchID", "fldBatchFileName", "fldBatchFileActive", "fldBatchFileDescription"}, StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Returns the name exactly as given, so a name like "FLDBATCHID" passes the check and reaches
    ''' the SQL with the caller's casing. Unknown names throw ApplicationException naming the
    ''' offending column.
    ''' </summary>
    Private Shared Function CheckedColumn(ByVal strName As String) As String
        If Not mhsBatchFileColumns.Contains(strName) Then Throw New ApplicationException("Unknown column in table ""BatchFile"": " & strName)
        Return strName
    End Function

    ''' <summary>
    ''' Accepts a comma-separated list of terms. Each term is a known column, optionally bracketed,
    ''' optionally followed by ASC or DESC in any case. For example, "[fldBatchID] DESC,
    ''' fldBatchFileName" passes and is returned unchanged. A trailing or doubled comma yields an
    ''' empty term and is rejected. A Nothing argument fails on Split, and the callers' Try wraps
    ''' that failure.
    ''' </summary>
    Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Only spaces separate words and runs of them are collapsed, so a tab between column
            ' and direction makes one word that then fails the column check.
            Dim astrWords() As String = strTerm.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' An empty term, such as from "" or "a,,b", has zero words. Three or more words, such
            ' as "fldBatchID DESC extra", are also rejected.
            If astrWords.Length = 0 OrElse astrWords.Length > 2 Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' Trimming the brackets from both ends lets "[fldBatchID]" and "fldBatchID" both pass.
            ' The return value is ignored; only the possible throw matters.
            CheckedColumn(astrWords(0).Trim("["c, "]"c))
            If astrWords.Length = 2 AndAlso Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        Next
        ' The original text, with its spacing and brackets, is returned because every term in it
        ' has passed the checks above.
        Return strOrderBy
    End Function
#End Region

End Class
