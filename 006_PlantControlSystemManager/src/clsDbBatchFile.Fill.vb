' Loads rows of the BatchFile table into a caller's DataSet, always into a DataTable named
' "BatchFile", through overloads that differ only in how rows are chosen, how they are sorted and
' which connection runs the query. Filters come from an ID, from SqlParameters whose names double
' as column names, or, in the Like variants, from LIKE matching on string values. Some overloads
' open and dispose their own connection from modGlobals.Connection.PcsConnectionString, while
' others run on a connection and optionally a transaction owned by the caller. Every sort string
' passes through CheckBatchFileOrderBy before it is concatenated into SQL. Any failure except a
' thread abort comes back as an ApplicationException that wraps the original.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbBatchFile

#Region "Fill Methods"

#Region "FillSort(System.Data.DataSet, System.String)"

    ''' <summary>
    ''' Returns every row of BatchFile with no filter, in the order given by strOrderBy, using a
    ''' connection this method opens and disposes itself.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String)
        Try
            ' The sort text is concatenated straight into the SQL, so it is checked against the
            ' column whitelist first. A rejected value throws before any connection is opened, and
            ' the catch below wraps that error again, so the caller sees the "Invalid sort order"
            ' text inside the generic retrieval message.
            CheckBatchFileOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], " & _
                                   "[fldBatchFileDescription] " & _
                                   "FROM [BatchFile] ORDER BY " & strOrderBy
            ' A new connection is opened for each call. The Using block disposes it even when Fill
            ' throws, so no connection outlives the call.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmd As New SqlCommand(strSQL, scConnection)
                    ' Thirty seconds is the limit for the whole SELECT. It is the same value in
                    ' every overload, so changing it here alone makes this overload behave
                    ' differently from the rest.
                    cmd.CommandTimeout = 30
                    Using da As New SqlDataAdapter(cmd)
                        ' Fill adds rows to the DataTable "BatchFile", creating it if the DataSet
                        ' lacks it. A second call on the same DataSet appends rows rather than
                        ' replacing them, unless the table has a primary key that lets matching
                        ' rows be refreshed.
                        da.Fill(dsDataSet, "BatchFile")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not turned into an
            ' ApplicationException by the general catch that follows.
            Throw
        Catch ex As System.Exception
            ' Every overload uses this same "clsDbBatchFile.Fill" prefix, so the message does not
            ' tell which overload failed. The original exception is kept as InnerException for
            ' that detail.
            Throw New System.ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Fill(System.Data.DataSet, System.Data.SqlClient.SqlParameter())"

    ''' <summary>
    ''' Filters by equality on one column per parameter, with all conditions joined by AND. Each
    ''' parameter's name minus its "@" must be a BatchFile column name, because that name becomes
    ''' the column in the WHERE clause.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim objParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], " & _
                                   "[fldBatchFileDescription] " & _
                                   "FROM [BatchFile]"
            ' Parameters are taken in the order passed, and the WHERE terms follow that order. An
            ' empty ParamArray skips this loop entirely.
            For Each objParam In aspParams
                ' The name must start with "@" because it is used both as the SQL placeholder and,
                ' once stripped, as the column name. A name without it throws here, before any SQL
                ' runs.
                If objParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name. For example, "@fldBatchID" yields
                ' the term "[fldBatchID] = @fldBatchID".
                lstWhere.Add("[" & objParam.ParameterName.Trim(CChar("@")) & "] = " & objParam.ParameterName)
            Next
            ' With no parameters the WHERE clause is left out, so the call returns the whole
            ' table. For example, "@fldBatchID" and "@fldBatchFileActive" give " WHERE
            ' [fldBatchID] = @fldBatchID AND [fldBatchFileActive] = @fldBatchFileActive".
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmd As New SqlCommand(strSQL, scConnection)
                    cmd.CommandTimeout = 30
                    ' The caller's SqlParameter objects are attached to this command itself.
                    ' SqlClient refuses to add a parameter that already belongs to another
                    ' command's collection, so each call needs fresh parameter objects rather than
                    ' ones reused from an earlier call.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dsDataSet, "BatchFile")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "FillSort(System.Data.DataSet, System.String, System.Data.SqlClient.SqlParameter())"

    ''' <summary>
    ''' Applies the same equality filter as Fill with parameters, then sorts the rows by strOrderBy.
    ''' This overload opens its own connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim objParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], " & _
                                   "[fldBatchFileDescription] " & _
                                   "FROM [BatchFile]"
            For Each objParam In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                lstWhere.Add("[" & objParam.ParameterName.Trim(CChar("@")) & "] = " & objParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' The sort is validated after the WHERE clause is built but before the connection
            ' opens. A parameter-name error is therefore reported ahead of a sort error, and
            ' neither reaches the server.
            CheckBatchFileOrderBy(strOrderBy)
            ' ORDER BY must come after WHERE in SQL, which is why it is appended last.
            strSQL &= " ORDER BY " & strOrderBy
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmd As New SqlCommand(strSQL, scConnection)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dsDataSet, "BatchFile")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "FillLike(System.Data.DataSet, System.Data.SqlClient.SqlParameter())"

    ''' <summary>
    ''' Works like the equality Fill, except that string-valued parameters are matched with LIKE, so
    ''' the caller puts any wildcards in the value itself. For example, a value of "Mix%" matches
    ''' names that start with "Mix".
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim objParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], " & _
                                   "[fldBatchFileDescription] " & _
                                   "FROM [BatchFile]"
            For Each objParam In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' The operator depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A String value uses LIKE, and without wildcards LIKE compares the
                ' whole value.
                If TypeOf objParam.Value Is String Then
                    lstWhere.Add("[" & objParam.ParameterName.Trim(CChar("@")) & "] LIKE " & objParam.ParameterName)
                Else
                    ' Numbers, Booleans, Nothing and DBNull are not String, so they fall back to
                    ' "=" just as they do in Fill.
                    lstWhere.Add("[" & objParam.ParameterName.Trim(CChar("@")) & "] = " & objParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmd As New SqlCommand(strSQL, scConnection)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dsDataSet, "BatchFile")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "FillLikeSort(System.Data.DataSet, System.String, System.Data.SqlClient.SqlParameter())"

    ''' <summary>
    ''' Combines the LIKE-or-equality filter of FillLike with a validated ORDER BY, on a connection
    ''' this method opens itself.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim objParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], " & _
                                   "[fldBatchFileDescription] " & _
                                   "FROM [BatchFile]"
            For Each objParam In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                If TypeOf objParam.Value Is String Then
                    lstWhere.Add("[" & objParam.ParameterName.Trim(CChar("@")) & "] LIKE " & objParam.ParameterName)
                Else
                    lstWhere.Add("[" & objParam.ParameterName.Trim(CChar("@")) & "] = " & objParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' Validation again sits between building the WHERE clause and appending the ORDER BY.
            ' An invalid sort aborts the call before any connection opens.
            CheckBatchFileOrderBy(strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmd As New SqlCommand(strSQL, scConnection)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dsDataSet, "BatchFile")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Fill(System.Data.DataSet, System.Int64)"

    ''' <summary>
    ''' Loads only the row or rows whose fldBatchFileID equals the given value, on a connection this
    ''' method opens itself.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal lngfldBatchFileID As Long)
        Try
            Dim strSQL As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], " & _
                                   "[fldBatchFileDescription] " & _
                                   "FROM [BatchFile] " & _
                                   "WHERE [fldBatchFileID] = @fldBatchFileID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmd As New SqlCommand(strSQL, scConnection)
                    cmd.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, which gives a
                    ' bigint parameter. If no row matches, Fill adds nothing, and the table is
                    ' created empty when it did not exist.
                    cmd.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
                    Using da As New SqlDataAdapter(cmd)
                        ' With no match, no exception is raised, so callers must check the row
                        ' count themselves.
                        da.Fill(dsDataSet, "BatchFile")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "FillSort(System.Data.DataSet, System.String, System.Int64)"

    ''' <summary>
    ''' Filters by ID like the ID Fill and also applies a validated sort.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal lngfldBatchFileID As Long)
        Try
            ' The sort is validated before the SQL string is built, because it is concatenated
            ' right after the fixed WHERE clause.
            CheckBatchFileOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], " & _
                                   "[fldBatchFileDescription] " & _
                                   "FROM [BatchFile] " & _
                                   "WHERE [fldBatchFileID] = @fldBatchFileID ORDER BY " & strOrderBy
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmd As New SqlCommand(strSQL, scConnection)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dsDataSet, "BatchFile")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Fill(System.Data.DataSet, System.Data.SqlClient.SqlConnection)"

    ''' <summary>
    ''' Runs on the caller's connection, so the caller owns its lifetime and this method neither
    ''' opens nor closes it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection)
        Try
            Dim strSQL As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], " & _
                                   "[fldBatchFileDescription] " & _
                                   "FROM [BatchFile]"
            ' If the connection is closed, SqlDataAdapter.Fill opens it for the query and closes
            ' it afterward. If it is already open, it is left open.
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 30
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "BatchFile")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "FillSort(System.Data.DataSet, System.String, System.Data.SqlClient.SqlConnection)"

    ''' <summary>
    ''' Returns all rows, sorted, using the caller's connection. The sort is checked before the
    ''' command is created.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            CheckBatchFileOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], " & _
                                   "[fldBatchFileDescription] " & _
                                   "FROM [BatchFile] ORDER BY " & strOrderBy
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 30
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "BatchFile")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Fill(System.Data.DataSet, System.Data.SqlClient.SqlConnection, System.Data.SqlClient.SqlParameter())"

    ''' <summary>
    ''' Builds the same equality WHERE clause as the parameter Fill, but runs it on the caller's
    ''' connection instead of opening one.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim objParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], " & _
                                   "[fldBatchFileDescription] " & _
                                   "FROM [BatchFile]"
            For Each objParam In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                lstWhere.Add("[" & objParam.ParameterName.Trim(CChar("@")) & "] = " & objParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 30
                ' The same ownership rule applies here: these parameters stay tied to this
                ' command's collection, so pass new SqlParameter objects on each call.
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "BatchFile")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "FillSort(System.Data.DataSet, System.String, System.Data.SqlClient.SqlConnection, System.Data.SqlClient.SqlParameter())"

    ''' <summary>
    ''' Combines the parameter filter with a validated sort on the caller's connection. The sort is
    ''' checked only after every parameter name has passed the "@" test.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim objParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], " & _
                                   "[fldBatchFileDescription] " & _
                                   "FROM [BatchFile]"
            For Each objParam In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                lstWhere.Add("[" & objParam.ParameterName.Trim(CChar("@")) & "] = " & objParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            CheckBatchFileOrderBy(strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "BatchFile")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "FillLike(System.Data.DataSet, System.Data.SqlClient.SqlConnection, System.Data.SqlClient.SqlParameter())"

    ''' <summary>
    ''' Uses LIKE for string values and "=" otherwise, on the caller's connection. Wildcards must
    ''' come in the parameter values.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim objParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], " & _
                                   "[fldBatchFileDescription] " & _
                                   "FROM [BatchFile]"
            For Each objParam In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' The choice is made separately for each parameter, so one call can mix LIKE terms
                ' and equality terms joined by AND.
                If TypeOf objParam.Value Is String Then
                    lstWhere.Add("[" & objParam.ParameterName.Trim(CChar("@")) & "] LIKE " & objParam.ParameterName)
                Else
                    lstWhere.Add("[" & objParam.ParameterName.Trim(CChar("@")) & "] = " & objParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "BatchFile")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "FillLikeSort(System.Data.DataSet, System.String, System.Data.SqlClient.SqlConnection, System.Data.SqlClient.SqlParameter())"

    ''' <summary>
    ''' Runs the LIKE-or-equality filter with a validated sort on the caller's connection. It is the
    ''' shared-connection counterpart of the FillLikeSort that opens its own connection.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim objParam As SqlParameter
            Dim lstWhere As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], " & _
                                   "[fldBatchFileDescription] " & _
                                   "FROM [BatchFile]"
            For Each objParam In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                If TypeOf objParam.Value Is String Then
                    lstWhere.Add("[" & objParam.ParameterName.Trim(CChar("@")) & "] LIKE " & objParam.ParameterName)
                Else
                    lstWhere.Add("[" & objParam.ParameterName.Trim(CChar("@")) & "] = " & objParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            CheckBatchFileOrderBy(strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "BatchFile")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Fill(System.Data.DataSet, System.Data.SqlClient.SqlConnection, System.Int64)"

    ''' <summary>
    ''' Loads the row or rows with the given fldBatchFileID on the caller's connection, which this
    ''' method leaves as it found it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection, ByVal lngfldBatchFileID As Long)
        Try
            Dim strSQL As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], " & _
                                   "[fldBatchFileDescription] " & _
                                   "FROM [BatchFile] " & _
                                   "WHERE [fldBatchFileID] = @fldBatchFileID"
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "BatchFile")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "FillSort(System.Data.DataSet, System.String, System.Data.SqlClient.SqlConnection, System.Int64)"

    ''' <summary>
    ''' Filters by ID with a validated sort on the caller's connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldBatchFileID As Long)
        Try
            CheckBatchFileOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], " & _
                                   "[fldBatchFileDescription] " & _
                                   "FROM [BatchFile] " & _
                                   "WHERE [fldBatchFileID] = @fldBatchFileID ORDER BY " & strOrderBy
            Using cmd As New SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 30
                cmd.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "BatchFile")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Fill(System.Data.DataSet, System.Data.SqlClient.SqlConnection, System.Data.SqlClient.SqlTransaction)"

    ''' <summary>
    ''' Reads all rows inside the caller's transaction, so the read runs on that transaction. This
    ''' lets it see changes the same transaction has made but not yet committed.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], " & _
                                   "[fldBatchFileDescription] " & _
                                   "FROM [BatchFile]"
            ' The transaction is passed to the command because SqlClient rejects a command that
            ' lacks the pending local transaction on its connection. Without it, calls made in the
            ' middle of a transaction would throw.
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "BatchFile")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "FillSort(System.Data.DataSet, System.String, System.Data.SqlClient.SqlConnection, System.Data.SqlClient.SqlTransaction)"

    ''' <summary>
    ''' Reads all rows sorted, inside the caller's transaction, with the sort validated before the
    ''' command is created.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            CheckBatchFileOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT [fldBatchFileID], [fldBatchID], [fldBatchFileName], [fldBatchFileActive], " & _
                                   "[fldBatchFileDescription] " & _
                                   "FROM [BatchFile] ORDER BY " & strOrderBy
            Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dsDataSet, "BatchFile")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbBatchFile.Fill: Error retrieving data from table ""BatchFile"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#End Region

    ' Accepts only this table's columns, each optionally followed by ASC or DESC.
    Private Shared Function CheckBatchFileOrderBy(ByVal strOrderBy As String) As String
        Dim strTerm As String
        ' Each comma-separated term is tested on its own, so "fldBatchFileName DESC, fldBatchID"
        ' passes as two terms. An empty string, or a trailing comma, produces an empty term that
        ' fails the pattern.
        For Each strTerm In Split(strOrderBy, ",")
            ' Each term may be an optional "BatchFile." qualifier, one of the five column names,
            ' and an optional ASC or DESC, with brackets allowed and case ignored. For example,
            ' "[BatchFile].[fldbatchid] asc" passes, while an expression such as "fldBatchID + 1"
            ' or an unlisted column fails.
            If Not Regex.IsMatch(strTerm.Trim, "^(\[?BatchFile\]?\.)?\[?(fldBatchFileID|fldBatchID|fldBatchFileName|fldBatchFileActive|fldBatchFileDescription)\]?(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The string is returned unchanged. The Fill methods ignore the return value and rely only
        ' on the exception thrown for a rejected term.
        Return strOrderBy
    End Function

End Class
