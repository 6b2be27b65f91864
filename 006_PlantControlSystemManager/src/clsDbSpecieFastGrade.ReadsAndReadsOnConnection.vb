' Reads rows of the SpecieFastGrade table (fldSpecieCode, fldSpeciesFastGradeID, fldGradeCode)
' into this class family's typed dataset, table and row types. Methods without a connection
' argument open their own from Connection.PcsConnectionString and return a filled
' clsDsSpecieFastGrade. Methods that take a SqlConnection run on the caller's connection and
' return either a clsDtSpecieFastGrade table or a single clsDrSpecieFastGrade row. Filters come
' either as two Int16 values for fldSpecieCode and fldSpeciesFastGradeID, or as SqlParameters
' whose names, minus the '@', serve as column names joined with AND. Every failure except a thread
' abort is rethrown as an ApplicationException wrapping the original.
Option Strict On
Partial Friend NotInheritable Class clsDbSpecieFastGrade

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSpecieFastGrade
        Try
            Dim lstrWhere As New List(Of String)
            Dim scmdSelect As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"
            For Each sp As SqlClient.SqlParameter In aspParams
                ' The name serves as both column and placeholder, so it must start with '@'. This
                ' Throw sits inside the Try, so the Catch below wraps it again. The caller then
                ' sees it as the InnerException of an "Error retrieving data"
                ' ApplicationException.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so "@fldSpecieCode" becomes column
                ' fldSpecieCode. The untrimmed name stays in the SQL as the placeholder that this
                ' same SqlParameter fills.
                lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' Two parameters give "... WHERE [fldSpecieCode] = @fldSpecieCode AND [fldGradeCode] =
            ' @fldGradeCode". All conditions are joined with AND, so these methods cannot express
            ' OR.
            If lstrWhere.Count > 0 Then scmdSelect &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            ' strOrderBy is appended as given and must be a valid ORDER BY list, such as
            ' "[fldGradeCode] DESC".
            scmdSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Each call opens its own connection. The nested Using blocks close and dispose the
            ' connection, command and adapter even when Fill throws or Return leaves early.
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand(scmdSelect, scnConnection)
                    ' Thirty seconds before the query is abandoned with a timeout, which the Catch
                    ' below then wraps.
                    scmdCommand.CommandTimeout = 30
                    ' The same SqlParameter objects named in the WHERE text now supply the values.
                    ' Names match because the SQL text and the collection both come from
                    ' ParameterName.
                    scmdCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                        Dim dsDataSet As New clsDsSpecieFastGrade
                        ' Fill loads the result set into the dataset table named
                        ' "SpecieFastGrade". If the dataset lacked a table of that name, Fill
                        ' would create one.
                        sdaDataAdapter.Fill(dsDataSet, "SpecieFastGrade")
                        Return dsDataSet
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged, so an aborted thread is not reported
            ' as a data error.
            Throw
        Catch ex As Exception
            ' Other exceptions are wrapped with the original as InnerException, which keeps the
            ' SqlClient detail for the caller.
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSpecieFastGrade
        Try
            Dim lstrWhere As New List(Of String)
            Dim scmdSelect As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' A string without wildcards still acts as an exact match under LIKE, except that
                ' '%', '_' and '[' inside it act as patterns. A DBNull value is not a String, so
                ' it falls to '=' and, by SQL NULL comparison, matches no rows.
                If TypeOf sp.Value Is String Then
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            ' With no parameters the Like form also returns the whole table.
            If lstrWhere.Count > 0 Then scmdSelect &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")

            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand(scmdSelect, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    ' Parameter values are never spliced into the SQL text; only names are, and
                    ' LIKE patterns travel as parameter values.
                    scmdCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                        Dim dsDataSet As New clsDsSpecieFastGrade
                        sdaDataAdapter.Fill(dsDataSet, "SpecieFastGrade")
                        Return dsDataSet
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines both behaviours: the WHERE rules of GetDataSetLike (LIKE for strings, '='
    ''' otherwise) followed by an ORDER BY term from OrderByTerm.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSpecieFastGrade
        Try
            Dim lstrWhere As New List(Of String)
            Dim scmdSelect As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then scmdSelect &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            ' ORDER BY must follow WHERE in the SQL text, which is why it is appended only after
            ' the filter is built.
            scmdSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand(scmdSelect, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    scmdCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                        Dim dsDataSet As New clsDsSpecieFastGrade
                        sdaDataAdapter.Fill(dsDataSet, "SpecieFastGrade")
                        Return dsDataSet
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Matches both columns through fixed placeholders. When nothing matches, the dataset's table
    ''' is empty rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal shtfldSpecieCode As Int16, ByVal shtfldSpeciesFastGradeID As Int16) As clsDsSpecieFastGrade
        Try
            Dim scmdSelect As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade] WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand(scmdSelect, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    ' AddWithValue infers SqlDbType.SmallInt from the Int16 argument, matching the
                    ' two columns compared here.
                    scmdCommand.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                    scmdCommand.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                        Dim dsDataSet As New clsDsSpecieFastGrade
                        sdaDataAdapter.Fill(dsDataSet, "SpecieFastGrade")
                        Return dsDataSet
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same filter as GetDataSet(Int16, Int16) plus sorting. The OrderByTerm result is concatenated
    ''' into the SQL text, while the two values stay parameterised.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal shtfldSpecieCode As Int16, ByVal shtfldSpeciesFastGradeID As Int16) As clsDsSpecieFastGrade
        Try
            Dim scmdSelect As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade] WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID ORDER BY " & OrderByTerm(strOrderBy)

            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand(scmdSelect, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    scmdCommand.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                    scmdCommand.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                        Dim dsDataSet As New clsDsSpecieFastGrade
                        sdaDataAdapter.Fill(dsDataSet, "SpecieFastGrade")
                        Return dsDataSet
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataSet: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet(Int16, Int16) and returns a dataset rather than a row.
    ''' Callers test the table's row count to learn whether a match exists.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal shtfldSpecieCode As Int16, ByVal shtfldSpeciesFastGradeID As Int16) As clsDsSpecieFastGrade
        Try
            Dim scmdSelect As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade] WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand(scmdSelect, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    scmdCommand.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                    scmdCommand.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                        Dim dsDataSet As New clsDsSpecieFastGrade
                        sdaDataAdapter.Fill(dsDataSet, "SpecieFastGrade")
                        Return dsDataSet
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetRecord: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality-only parameter form of GetRecord. It builds its WHERE the same way as
    ''' GetDataSetSort, with no ORDER BY.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSpecieFastGrade
        Try
            Dim lstrWhere As New List(Of String)
            Dim scmdSelect As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            If lstrWhere.Count > 0 Then scmdSelect &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")

            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand(scmdSelect, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    scmdCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                        Dim dsDataSet As New clsDsSpecieFastGrade
                        sdaDataAdapter.Fill(dsDataSet, "SpecieFastGrade")
                        Return dsDataSet
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetRecord: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like form of GetRecord: string parameters use LIKE and other values use '='. Every matching
    ''' row is returned, not just one.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSpecieFastGrade
        Try
            Dim lstrWhere As New List(Of String)
            Dim scmdSelect As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then scmdSelect &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")

            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand(scmdSelect, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    scmdCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                        Dim dsDataSet As New clsDsSpecieFastGrade
                        sdaDataAdapter.Fill(dsDataSet, "SpecieFastGrade")
                        Return dsDataSet
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetRecord: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the caller's connection and neither opens nor closes it. SqlDataAdapter.Fill opens a
    ''' closed connection for the call and closes it again, and it leaves an open one open. Returns
    ''' the first row of the unfiltered table, or Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDrSpecieFastGrade
        Dim drData As clsDrSpecieFastGrade = Nothing
        Try
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"
            Using scmdCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Using dtData As New clsDtSpecieFastGrade
                        ' Fill without a table name loads straight into dtData.
                        sdaAdapter.Fill(dtData)
                        ' With no ORDER BY, the server's return order decides which row counts as
                        ' first.
                        If dtData.Rows.Count > 0 Then
                            ' The CType needs the table's rows to be clsDrSpecieFastGrade.
                            ' Otherwise the InvalidCastException is wrapped by the Catch below
                            ' like any other failure.
                            drData = CType(dtData.Rows(0), clsDrSpecieFastGrade)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataRow: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        ' drData stays Nothing when no row came back, so callers must test for Nothing before
        ' reading columns.
        Return drData
    End Function

    ''' <summary>
    ''' Equality filter built from the parameters, as in GetDataSetSort, on the caller's connection.
    ''' Returns the first matching row or Nothing; with no parameters it behaves like
    ''' GetDataRow(connection).
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSpecieFastGrade
        Dim drData As clsDrSpecieFastGrade = Nothing
        Try
            Dim lstrWhere As New List(Of String)
            Dim scmdSelect As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next
            ' An empty parameter list skips the WHERE, so the first row of the whole table is
            ' returned.
            If lstrWhere.Count > 0 Then scmdSelect &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")

            Using scmdCommand As New SqlClient.SqlCommand(scmdSelect, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Using dtData As New clsDtSpecieFastGrade
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            drData = CType(dtData.Rows(0), clsDrSpecieFastGrade)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataRow: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        Return drData
    End Function

    ''' <summary>
    ''' LIKE for string values, '=' otherwise. A pattern such as "A%" can match many rows, but only
    ''' the first one returned by the server comes back.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSpecieFastGrade
        Dim drData As clsDrSpecieFastGrade = Nothing
        Try
            Dim lstrWhere As New List(Of String)
            Dim scmdSelect As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    ' The rules match GetDataSetLike, so a given parameter set filters the same
                    ' way whether a dataset or a single row is wanted.
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    lstrWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then scmdSelect &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")

            Using scmdCommand As New SqlClient.SqlCommand(scmdSelect, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Using dtData As New clsDtSpecieFastGrade
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            drData = CType(dtData.Rows(0), clsDrSpecieFastGrade)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataRow: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        Return drData
    End Function

    ''' <summary>
    ''' Looks up the row for one fldSpecieCode and fldSpeciesFastGradeID pair on the caller's
    ''' connection. If several rows share the pair, only the first comes back; if none does,
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal shtfldSpecieCode As Int16, ByVal shtfldSpeciesFastGradeID As Int16) As clsDrSpecieFastGrade
        Dim drData As clsDrSpecieFastGrade = Nothing
        Try
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade] WHERE [fldSpecieCode] = @fldSpecieCode AND [fldSpeciesFastGradeID] = @fldSpeciesFastGradeID"
            Using scmdCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                scmdCommand.CommandTimeout = 30
                ' Both values are bound as SmallInt parameters, so they never enter the SQL text.
                scmdCommand.Parameters.AddWithValue("@fldSpecieCode", shtfldSpecieCode)
                scmdCommand.Parameters.AddWithValue("@fldSpeciesFastGradeID", shtfldSpeciesFastGradeID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Using dtData As New clsDtSpecieFastGrade
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            drData = CType(dtData.Rows(0), clsDrSpecieFastGrade)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataRow: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
        Return drData
    End Function

    ''' <summary>
    ''' Returns every row, unfiltered and unsorted, read on the caller's connection. The table is
    ''' not in a Using because it passes to the caller, who then owns and disposes it.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtSpecieFastGrade
        Try
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade]"
            Using scmdCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dtData As New clsDtSpecieFastGrade
                    sdaAdapter.Fill(dtData)
                    ' An empty table means no rows were read; the result is never Nothing unless
                    ' an exception is thrown.
                    Return dtData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataTable: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' strOrderBy comes before the connection here, unlike the parameter order of the GetDataRow
    ''' overloads.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtSpecieFastGrade
        Try
            ' No WHERE clause is built, so this sorts the whole table by the OrderByTerm result.
            Dim strSelect As String = "SELECT [fldSpecieCode], [fldSpeciesFastGradeID], [fldGradeCode] FROM [SpecieFastGrade] ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dtData As New clsDtSpecieFastGrade
                    sdaAdapter.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message prefix matches GetDataTable's, so this method's failures appear under
            ' that name.
            Throw New ApplicationException("clsDbSpecieFastGrade.GetDataTable: " & _
                "Error retrieving data from table ""SpecieFastGrade"": " & ex.Message, ex)
        End Try
    End Function

End Class
