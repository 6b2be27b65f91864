' Reads, deletes and filters rows of the PalletStock table, and builds the typed SqlParameter
' objects that those methods take as criteria. Each Param and LikeParam builder names its
' parameter '@' plus a column name. FillLike, FillLikeSort and the ParamArray Delete overloads
' strip the '@' to get that column and add one condition per parameter, joined by AND, so a
' parameter name must match a real column. The Fill and Delete methods either run on the caller's
' connection and optional transaction or, in two Delete overloads, open and close a connection of
' their own. The Lookup functions apply the same parameters as a DataTable filter to rows already
' in memory instead of querying the server.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPalletStock

    #Region "Fill Methods"

    ''' <summary>
    ''' Loads the PalletStock rows that match every parameter into dsDataSet. String values are
    ''' compared with LIKE, so the LikeParam builders give substring matches. A value from a plain
    ''' Param builder is still compared with LIKE but has no surrounding %, so it only matches the
    ''' whole column value.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim aslWhere As New List(Of String)

            strSql = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"
            For Each aspParam In aspParams
                ' The leading '@' is required because the column name is taken from the parameter
                ' name itself.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    ' For example, LikeParamfldPalletStockBatchNo("B1") yields
                    ' "[fldPalletStockBatchNo] LIKE @fldPalletStockBatchNo" and the value '%B1%'.
                    ' Non-string values such as Long, Date, Boolean or DBNull take the "=" branch
                    ' below.
                    aslWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aslWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' With no parameters no WHERE clause is added and every row of the table is loaded.
            If aslWhere.Count > 0 Then
                strSql += " WHERE " & Join(aslWhere.ToArray, " AND ")
            End If

            ' stTransaction must belong to scConnection when it is not Nothing, otherwise
            ' SqlCommand raises an error that is wrapped below.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' A SqlParameter can sit in only one command's parameter collection at a time, and
                ' the command is disposed without clearing it, so each call needs freshly built
                ' parameter objects.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Rows are added to a DataTable named "PalletStock" in dsDataSet, and that
                    ' table is created when the DataSet does not have one yet.
                    daAdapter.Fill(dsDataSet, "PalletStock")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so it is not wrapped in the
            ' ApplicationException of the general handler below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is appended after
            ' the table name.
            Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as FillLike, then appends strOrderBy as the ORDER BY clause. strOrderBy
    ''' is concatenated into the SQL text rather than passed as a parameter, so it is checked
    ''' against a pattern first.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim aslWhere As New List(Of String)

            strSql = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    aslWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aslWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If aslWhere.Count > 0 Then
                strSql += " WHERE " & Join(aslWhere.ToArray, " AND ")
            End If
            ' The pattern accepts one or more comma-separated column names made of word
            ' characters, brackets and dots, each optionally followed by ASC or DESC in any case.
            ' For example "[fldPalletStockDateTime] DESC, fldPalletStockID" passes, while text
            ' with quotes, semicolons, parentheses or extra words fails. Nothing also fails.
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*[\w\[\]\.]+(\s+(ASC|DESC))?(\s*,\s*[\w\[\]\.]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' This check runs after the parameter loop, so a parameter without '@' is reported
            ' before a bad sort order.
            strSql += " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PalletStock")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the single row identified by the pair of ID and DateTime into dsDataSet. Both values
    ''' must match exactly, including the time part of the date.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date)
        Try
            Dim strSql As String
            strSql = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the CLR value, so Long becomes BigInt and
                ' Date becomes DateTime, matching the types used by the Param builders.
                scCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "PalletStock")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Sub

    #End Region

    #Region "Delete Methods"

    ''' <summary>
    ''' Deletes the row with this ID and DateTime through a connection opened here from
    ''' Connection.PcsConnectionString. The delete therefore commits on its own and is not part of
    ''' any transaction the caller holds.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date)
        Try
            Dim strSql As String
            strSql = "DELETE FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                    scCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                    ' No error occurs when no row matches. The affected-row count is discarded, so
                    ' callers cannot tell whether anything was deleted.
                    scCommand.ExecuteNonQuery()
                End Using
                ' The explicit Close is followed by Dispose at End Using, and Dispose also closes
                ' the connection if an exception leaves this block early.
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.Delete: Error deleting data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row matching all parameters, using its own connection as the overload above
    ''' does. Each condition uses "=" even for strings, so a LikeParam value is compared literally,
    ''' % signs included, and matches only a stored value with those exact characters.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim aslWhere As New List(Of String)
            strSql = "DELETE FROM [PalletStock]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                For Each aspParam In aspParams
                    If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    aslWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                Next
                ' With no parameters the statement has no WHERE clause and removes every row in
                ' PalletStock.
                If aslWhere.Count > 0 Then
                    strSql += " WHERE " & Join(aslWhere.ToArray, " AND ")
                End If

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.Delete: Error deleting data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the keyed delete on the caller's connection, which must already be open because
    ''' ExecuteNonQuery does not open it. If that connection has a pending local transaction,
    ''' SqlClient rejects a command without one, so the overload taking stTransaction is needed
    ''' then.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date)
        Try
            Dim strSql As String
            strSql = "DELETE FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.Delete: Error deleting data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same criteria building as the ParamArray Delete above, run on the caller's open connection
    ''' without a transaction. An empty parameter list again deletes the whole table.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim aslWhere As New List(Of String)
            strSql = "DELETE FROM [PalletStock]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                aslWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If aslWhere.Count > 0 Then
                strSql += " WHERE " & Join(aslWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.Delete: Error deleting data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keyed delete enlisted in stTransaction, so it is undone if the caller rolls the transaction
    ''' back.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date)
        Try
            Dim strSql As String
            strSql = "DELETE FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
                scCommand.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.Delete: Error deleting data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Criteria delete enlisted in stTransaction. Each condition uses "=", parameter names need the
    ''' leading '@', and with no parameters every row is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim aslWhere As New List(Of String)
            strSql = "DELETE FROM [PalletStock]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                aslWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If aslWhere.Count > 0 Then
                strSql += " WHERE " & Join(aslWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.Delete: Error deleting data from table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Sub

    #End Region

    #Region "GetData Methods"

    ''' <summary>
    ''' Finds the first row of an already loaded clsDtPalletStock matching all parameters, using a
    ''' DataTable.Select filter expression rather than SQL, and returns Nothing when none match.
    ''' Each parameter becomes "column = literal" with the value written into the expression text,
    ''' and the column name is the parameter name without its first character.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPalletStock, ByVal ParamArray aspParams() As SqlParameter) As clsDrPalletStock
        Dim aslFilter As New List(Of String)
        Dim adrResults() As clsDrPalletStock
        Dim aspParam As SqlParameter

        Try
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    ' Single quotes are doubled so the value stays one string literal. For example
                    ' the value A'B becomes fldPalletStockBatchNo = 'A''B'.
                    aslFilter.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf aspParam.Value Is Boolean Then
                    ' Concatenating a Boolean gives the text True or False, which the filter
                    ' expression accepts as a Boolean literal.
                    aslFilter.Add(aspParam.ParameterName.Substring(1) & " = " & CBool(aspParam.Value))
                ElseIf TypeOf aspParam.Value Is Date Then
                    ' Dates are written between # signs in month/day/year order with seven
                    ' fractional digits, using the invariant culture so the local date format
                    ' cannot change the literal.
                    aslFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                ElseIf IsNumeric(aspParam.Value) Then
                    ' The invariant number format keeps '.' as the decimal separator. For example
                    ' 12.5 gives fldPalletStockQuantity = 12.5 on any machine culture, not 12,5.
                    aslFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                ElseIf TypeOf aspParam.Value Is Guid Then
                    aslFilter.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString() & "'")
                Else
                    ' Any other type is rejected, including DBNull, which the Param builders
                    ' produce for Nothing values. Null columns therefore cannot be matched through
                    ' this function.
                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString() & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' With no parameters the filter has no condition, and Select returns every row.
            adrResults = dtTable.Select(String.Join(" AND ", aslFilter.ToArray))
            If adrResults Is Nothing OrElse adrResults.Length = 0 Then
                Return Nothing
            Else
                ' Only the first row that Select returns is used, and any further matches are
                ' ignored.
                Return adrResults(0)
            End If
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.LookupDataRowFromTable: Error filtering data in table ""PalletStock"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same filter building as LookupDataRowFromTable but copies every matching row into a
    ''' new clsDtPalletStock. The result is an empty table, never Nothing, when nothing matches.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPalletStock, ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletStock
        Dim aslFilter As New List(Of String)
        Dim aspParam As SqlParameter
        Dim adrResult() As clsDrPalletStock
        Dim drResult As clsDrPalletStock
        Dim dtReturn As clsDtPalletStock

        Try
            dtReturn = New clsDtPalletStock
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    aslFilter.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf aspParam.Value Is Boolean Then
                    aslFilter.Add(aspParam.ParameterName.Substring(1) & " = " & CBool(aspParam.Value))
                ElseIf TypeOf aspParam.Value Is Date Then
                    aslFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                ElseIf IsNumeric(aspParam.Value) Then
                    aslFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                ElseIf TypeOf aspParam.Value Is Guid Then
                    aslFilter.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString() & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                End If
            Next

            adrResult = dtTable.Select(String.Join(" AND ", aslFilter.ToArray))
            If adrResult IsNot Nothing Then
                For Each drResult In adrResult
                    ' ImportRow copies the row's values and row state into dtReturn, so the rows
                    ' in dtTable are left in place and unchanged.
                    dtReturn.ImportRow(drResult)
                Next
            End If
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletStock.LookupDataTableFromTable: Error filtering data in table ""PalletStock"": " & ex.Message, ex)
        End Try
        Return dtReturn
    End Function

    #End Region

    #Region "GetParam Methods"

    ''' <summary>
    ''' The Param builders set an explicit SqlDbType for their column, and their names double as
    ''' column names for the ParamArray methods above. The non-nullable ones take value types and
    ''' always carry a value.
    ''' </summary>
    Friend Shared Function ParamfldPalletStockID(ByVal lngfldPalletStockID As Long) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldPalletStockID", _
                                        .SqlDbType = SqlDbType.BigInt, _
                                        .Value = lngfldPalletStockID}
    End Function

    Friend Shared Function ParamfldPalletStockDateTime(ByVal dtfldPalletStockDateTime As Date) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldPalletStockDateTime", _
                                        .SqlDbType = SqlDbType.DateTime, _
                                        .Value = dtfldPalletStockDateTime}
    End Function

    ''' <summary>
    ''' This builder takes the value as given, with no wildcards added. Used with FillLike it still
    ''' goes through LIKE, so it must match the whole column value.
    ''' </summary>
    Friend Shared Function ParamfldPalletStockProductCode(ByVal strfldPalletStockProductCode As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldPalletStockProductCode", _
                                        .SqlDbType = SqlDbType.VarChar, _
                                        .Value = strfldPalletStockProductCode}
    End Function

    Friend Shared Function LikeParamfldPalletStockProductCode(ByVal strfldPalletStockProductCode As String) As SqlParameter
        ' The value is wrapped in % so it matches anywhere in the column, and each %, _ or [ in
        ' the input becomes [%], [_] or [[] to match literally. For example "AB%1" is sent as
        ' "%AB[%]1%". The argument must not be Nothing, because Replace is called on it.
        Return New SqlParameter() With {.ParameterName = "@fldPalletStockProductCode", _
                                        .SqlDbType = SqlDbType.VarChar, _
                                        .Value = "%" & EscapeLikeWildcards(strfldPalletStockProductCode) & "%"}
    End Function

    ''' <summary>
    ''' Nothing is sent as DBNull.Value instead of leaving Value unset. The same rule applies to the
    ''' other nullable string builders below.
    ''' </summary>
    Friend Shared Function ParamfldPalletStockProductDescription(ByVal strfldPalletStockProductDescription As String) As SqlParameter
        Dim spParam As New SqlParameter()
        spParam.ParameterName = "@fldPalletStockProductDescription"
        spParam.SqlDbType = SqlDbType.VarChar
        If strfldPalletStockProductDescription Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldPalletStockProductDescription
        End If
        Return spParam
    End Function

    ''' <summary>
    ''' Builds its value the same way as LikeParamfldPalletStockProductCode: the escaped text is
    ''' wrapped in %, and the argument must not be Nothing.
    ''' </summary>
    Friend Shared Function LikeParamfldPalletStockProductDescription(ByVal strfldPalletStockProductDescription As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldPalletStockProductDescription", _
                                        .SqlDbType = SqlDbType.VarChar, _
                                        .Value = "%" & EscapeLikeWildcards(strfldPalletStockProductDescription) & "%"}
    End Function

    ''' <summary>
    ''' Decimal is sent as Money, which stores four decimal places, so a value with more decimals is
    ''' rounded by the server.
    ''' </summary>
    Friend Shared Function ParamfldPalletStockQuantity(ByVal decfldPalletStockQuantity As Decimal) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldPalletStockQuantity", _
                                        .SqlDbType = SqlDbType.Money, _
                                        .Value = decfldPalletStockQuantity}
    End Function

    Friend Shared Function ParamfldPalletStockWeight(ByVal decfldPalletStockWeight As Decimal) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldPalletStockWeight", _
                                        .SqlDbType = SqlDbType.Money, _
                                        .Value = decfldPalletStockWeight}
    End Function

    Friend Shared Function ParamfldPalletStockUsedBy(ByVal dtfldPalletStockUsedBy As Date) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldPalletStockUsedBy", _
                                        .SqlDbType = SqlDbType.DateTime, _
                                        .Value = dtfldPalletStockUsedBy}
    End Function

    Friend Shared Function ParamfldPalletStockBatchNo(ByVal strfldPalletStockBatchNo As String) As SqlParameter
        Dim spParam As New SqlParameter()
        spParam.ParameterName = "@fldPalletStockBatchNo"
        spParam.SqlDbType = SqlDbType.VarChar
        If strfldPalletStockBatchNo Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldPalletStockBatchNo
        End If
        Return spParam
    End Function

    ''' <summary>
    ''' Substring pattern for the batch number, built like the other LikeParam builders. It is meant
    ''' for FillLike and FillLikeSort, since the Delete overloads compare it literally.
    ''' </summary>
    Friend Shared Function LikeParamfldPalletStockBatchNo(ByVal strfldPalletStockBatchNo As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldPalletStockBatchNo", _
                                        .SqlDbType = SqlDbType.VarChar, _
                                        .Value = "%" & EscapeLikeWildcards(strfldPalletStockBatchNo) & "%"}
    End Function

    ''' <summary>
    ''' The Boolean is sent as a Bit. The Lookup functions write this value into the filter as True
    ''' or False.
    ''' </summary>
    Friend Shared Function ParamfldPalletStockState(ByVal blnfldPalletStockState As Boolean) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldPalletStockState", _
                                        .SqlDbType = SqlDbType.Bit, _
                                        .Value = blnfldPalletStockState}
    End Function

    ''' <summary>
    ''' A Boolean? with no value becomes DBNull.Value. Otherwise the boxed Boolean is stored, so it
    ''' is sent as a Bit value.
    ''' </summary>
    Friend Shared Function ParamfldPalletStockCompleted(ByVal blnfldPalletStockCompleted As Boolean?) As SqlParameter
        Dim spParam As New SqlParameter()
        spParam.ParameterName = "@fldPalletStockCompleted"
        spParam.SqlDbType = SqlDbType.Bit
        If Not blnfldPalletStockCompleted.HasValue Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = blnfldPalletStockCompleted
        End If
        Return spParam
    End Function

    ''' <summary>
    ''' Location ID is optional: an empty Long? becomes DBNull.Value, and a set value is sent as
    ''' BigInt.
    ''' </summary>
    Friend Shared Function ParamfldPalletLocationID(ByVal lngfldPalletLocationID As Long?) As SqlParameter
        Dim spParam As New SqlParameter()
        spParam.ParameterName = "@fldPalletLocationID"
        spParam.SqlDbType = SqlDbType.BigInt
        If Not lngfldPalletLocationID.HasValue Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = lngfldPalletLocationID
        End If
        Return spParam
    End Function

    Friend Shared Function ParamfldPalletStockBayCode(ByVal strfldPalletStockBayCode As String) As SqlParameter
        Dim spParam As New SqlParameter()
        spParam.ParameterName = "@fldPalletStockBayCode"
        spParam.SqlDbType = SqlDbType.VarChar
        If strfldPalletStockBayCode Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldPalletStockBayCode
        End If
        Return spParam
    End Function

    ''' <summary>
    ''' Substring pattern for the bay code, escaped and wrapped in % like the other LikeParam
    ''' builders. The argument must not be Nothing.
    ''' </summary>
    Friend Shared Function LikeParamfldPalletStockBayCode(ByVal strfldPalletStockBayCode As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldPalletStockBayCode", _
                                        .SqlDbType = SqlDbType.VarChar, _
                                        .Value = "%" & EscapeLikeWildcards(strfldPalletStockBayCode) & "%"}
    End Function

    ''' <summary>
    ''' Operator code is a Short sent as SmallInt, so it always carries a value and has no DBNull
    ''' form.
    ''' </summary>
    Friend Shared Function ParamfldOperatorCode(ByVal shtfldOperatorCode As Short) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldOperatorCode", _
                                        .SqlDbType = SqlDbType.SmallInt, _
                                        .Value = shtfldOperatorCode}
    End Function

    Friend Shared Function ParamfldPalletStockNote(ByVal strfldPalletStockNote As String) As SqlParameter
        Dim spParam As New SqlParameter()
        spParam.ParameterName = "@fldPalletStockNote"
        spParam.SqlDbType = SqlDbType.VarChar
        If strfldPalletStockNote Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldPalletStockNote
        End If
        Return spParam
    End Function

    ''' <summary>
    ''' Substring pattern for the note, escaped and wrapped in % like the other LikeParam builders.
    ''' An empty result set from FillLike means no note contains the text.
    ''' </summary>
    Friend Shared Function LikeParamfldPalletStockNote(ByVal strfldPalletStockNote As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldPalletStockNote", _
                                        .SqlDbType = SqlDbType.VarChar, _
                                        .Value = "%" & EscapeLikeWildcards(strfldPalletStockNote) & "%"}
    End Function

    #End Region

End Class
