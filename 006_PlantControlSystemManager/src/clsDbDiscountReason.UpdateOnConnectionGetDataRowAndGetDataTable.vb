' Reads and updates rows of the DiscountReason table through ADO.NET SqlClient, returning single
' clsDrDiscountReason rows or whole clsDtDiscountReason tables. The Update overloads run on a
' connection the caller supplies, optionally inside the caller's transaction, and none of them
' opens or closes that connection. The retrieval methods each open their own connection from
' Connection.PcsConnectionString and dispose it before returning. Several overloads build their
' SET or WHERE list from caller-supplied SqlParameter objects, taking each column name from the
' parameter name minus its '@'. Every method rethrows ThreadAbortException unchanged and wraps any
' other failure in an ApplicationException that keeps the original as InnerException.
Partial Friend NotInheritable Class clsDbDiscountReason

#Region "Updating Records"
    ''' <summary>
    ''' Updates the row whose key is lngfldDiscountResonID, setting only the columns named by
    ''' aspParams, without a transaction. The method never calls Open, so scConnection must already
    ''' be open when it is passed in.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldDiscountResonID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strFields As String
            Dim colFieldsList As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Each parameter name doubles as a column name, so the leading '@' is required
                ' both for SQL Server parameter syntax and for deriving the column below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes only leading '@' characters. For example,
                ' @fldDiscountResonActive becomes "[fldDiscountResonActive] =
                ' @fldDiscountResonActive". The brackets allow column names that are reserved
                ' words.
                colFieldsList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With an empty aspParams the SET list is empty, and the statement "SET  WHERE" fails
            ' on the server. That failure reaches the caller as the ApplicationException from the
            ' Catch below.
            strFields = String.Join(", ", colFieldsList.ToArray)

            Dim strSql As String
            ' Only the column names are concatenated into the SQL text. All values travel as
            ' parameters, and the key always comes from lngfldDiscountResonID, not from aspParams.
            strSql = "UPDATE [DiscountReason] SET " & strFields & " WHERE [fldDiscountResonID] = @fldDiscountResonID"
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                    ' The key parameter is added first. If aspParams also held a parameter named
                    ' @fldDiscountResonID, the command would carry two parameters with the same
                    ' name and the server would reject it.
                    scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = lngfldDiscountResonID
                ' The caller's SqlParameter objects are attached to this command's collection. A
                ' SqlParameter can belong to only one collection at a time, so callers should pass
                ' fresh instances on each call.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown as-is, so it is not wrapped by the general
            ' handler below.
            Throw

        Catch ex As Exception
            ' Any other error, including the missing-'@' check above, is rethrown with the table
            ' name prefixed to its message. The original exception is kept as InnerException.
            Throw New ApplicationException("clsDbDiscountReason.Update: Error updating record in table ""DiscountReason"": " & ex.Message, ex)
        End Try
    End Sub
#Region "Updating Reecords - Validating Transactions"
    ''' <summary>
    ''' Overwrites both non-key columns of one row inside the caller's transaction. The caller must
    ''' open the connection and decides whether to commit or roll back.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldDiscountResonID As Long, ByVal strfldDiscountResonDescription As String, ByVal blnfldDiscountResonActive As Boolean)
        Try
            Dim strSql As String
            strSql = "UPDATE [DiscountReason] SET [fldDiscountResonDescription] = @fldDiscountResonDescription, [fldDiscountResonActive] = @fldDiscountResonActive WHERE [fldDiscountResonID] = @fldDiscountResonID"
            ' SqlClient requires a command on a connection with a pending transaction to be given
            ' that transaction. Without it, ExecuteNonQuery throws InvalidOperationException.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                        scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = lngfldDiscountResonID
                        ' No size is set, so SqlClient infers the parameter length from the
                        ' string. Passing Nothing leaves the value null, which SqlClient does not
                        ' send as a database NULL; pass DBNull.Value to store NULL.
                        scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = strfldDiscountResonDescription
                        scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = blnfldDiscountResonActive
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.Update: Error updating record in table ""DiscountReason"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same statement as the overload above, but the values come from a typed row, so a caller can
    ''' edit a clsDrDiscountReason and write it back in its transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrDiscountReason)
        Try
            Dim strSql As String
            strSql = "UPDATE [DiscountReason] SET [fldDiscountResonDescription] = @fldDiscountResonDescription, [fldDiscountResonActive] = @fldDiscountResonActive WHERE [fldDiscountResonID] = @fldDiscountResonID"
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                        ' The values are read from the row by column-name constants. A DBNull in
                        ' the row is passed through and written as NULL, while the key column
                        ' identifies which database row is updated.
                        scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountResonID)
                        scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountResonDescription)
                        scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountResonActive)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.Update: Error updating record in table ""DiscountReason"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Transactional form of the column-list update. Like the first overload, it derives SET
    ''' columns from parameter names, and an empty aspParams yields SQL the server rejects.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldDiscountResonID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strFields As String
            Dim colFieldsList As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: parameters @fldDiscountResonDescription and @fldDiscountResonActive
                ' produce "[fldDiscountResonDescription] = @fldDiscountResonDescription,
                ' [fldDiscountResonActive] = @fldDiscountResonActive".
                colFieldsList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            strFields = String.Join(", ", colFieldsList.ToArray)

            Dim strSql As String
            strSql = "UPDATE [DiscountReason] SET " & strFields & " WHERE [fldDiscountResonID] = @fldDiscountResonID"
            ' Enlisting the command in stTransaction lets these changes commit or roll back
            ' together with the caller's other work on the same connection.
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = lngfldDiscountResonID
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.Update: Error updating record in table ""DiscountReason"": " & ex.Message, ex)
        End Try
    End Sub


#End Region
#End Region

#Region "Retrieving Records"
    ''' <summary>
    ''' Returns the first row of the unfiltered table, or Nothing when the table is empty. Without
    ''' ORDER BY, SQL Server guarantees no order, so which row comes first is not fixed.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrDiscountReason
        Dim drReturn As clsDrDiscountReason = Nothing
        Try
            Dim strSql As String
            strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            ' Each retrieval opens its own short-lived connection. Connection pooling in SqlClient
            ' means repeated calls normally reuse a physical connection.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtDataTable As New clsDtDiscountReason()
                            ' The connection is already open, so Fill runs the query on it and
                            ' leaves it open. The Using blocks then close and dispose it.
                            sdaDataAdapter.Fill(dtDataTable)
                            ' An empty result leaves drReturn as Nothing, so callers must check
                            ' for Nothing rather than expect an exception.
                            If dtDataTable.Rows.Count > 0 Then
                                drReturn = dtDataTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Here the message names GetDataRow, and the original error stays available as
            ' InnerException.
            Throw New ApplicationException("clsDbDiscountReason.GetDataRow: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function
    ''' <summary>
    ''' Returns the first row that matches every parameter exactly, or Nothing. With no parameters
    ''' no WHERE is added and the result is the first row of the whole table.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrDiscountReason
        Dim drReturn As clsDrDiscountReason = Nothing
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim colFieldsList As New List(Of String)
            strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, whereas the Update overloads use
                ' TrimStart, which strips only leading ones.
                colFieldsList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If colFieldsList.Count > 0 Then
                ' Conditions are joined with AND, so a row must match every supplied value. For
                ' example, @fldDiscountResonActive=True and @fldDiscountResonID=5 give "WHERE
                ' [fldDiscountResonActive] = @fldDiscountResonActive AND [fldDiscountResonID] =
                ' @fldDiscountResonID".
                strSql &= " WHERE " & Join(colFieldsList.ToArray, " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Values reach the server only as parameters. The text built above holds only
                    ' the column names and placeholders.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtDataTable As New clsDtDiscountReason()
                            sdaDataAdapter.Fill(dtDataTable)
                            If dtDataTable.Rows.Count > 0 Then
                                drReturn = dtDataTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataRow: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function
    ''' <summary>
    ''' Like GetDataRow with parameters, but a parameter whose Value is a String is matched with
    ''' LIKE, so the caller supplies any wildcards in the value itself.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrDiscountReason
        Dim drReturn As clsDrDiscountReason = Nothing
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim colFieldsList As New List(Of String)
            strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice is made on the runtime type of Value. A string such as "Staff%" gives
                ' "[fldDiscountResonDescription] LIKE @fldDiscountResonDescription", while a
                ' Boolean or Long gives "=". A string with no wildcard behaves much like an
                ' equality test.
                If TypeOf spParam.Value Is String Then
                    colFieldsList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    colFieldsList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If colFieldsList.Count > 0 Then
                strSql &= " WHERE " & Join(colFieldsList.ToArray, " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtDataTable As New clsDtDiscountReason()
                            sdaDataAdapter.Fill(dtDataTable)
                            If dtDataTable.Rows.Count > 0 Then
                                drReturn = dtDataTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message prefix reads GetDataRow, so log text alone does not tell this method
            ' apart from GetDataRow.
            Throw New ApplicationException("clsDbDiscountReason.GetDataRow: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function
    ''' <summary>
    ''' Looks up one row by key and returns it, or Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngfldDiscountResonID As Long) As clsDrDiscountReason
        Dim drReturn As clsDrDiscountReason = Nothing
        Try
            Dim strSql As String
            strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason] WHERE [fldDiscountResonID] = @fldDiscountResonID"
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET type, and a Long maps to
                    ' BigInt, matching the typed parameter used by the Update overloads.
                    scCommand.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtDataTable As New clsDtDiscountReason()
                            sdaDataAdapter.Fill(dtDataTable)
                            If dtDataTable.Rows.Count > 0 Then
                                drReturn = dtDataTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataRow: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function
    ''' <summary>
    ''' Returns every row of the table in a new clsDtDiscountReason. An empty table yields an empty
    ''' DataTable, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtDiscountReason
        Dim dtReturn As clsDtDiscountReason
        Try
            Dim strSql As String
            strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The table is created inside the Try, so if Fill fails the caller
                        ' receives only the wrapped exception and no partly filled table.
                        dtReturn = New clsDtDiscountReason()
                        sdaDataAdapter.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function
    ''' <summary>
    ''' strOrderBy is placed into the SQL as text, not as a parameter. It must be a valid ORDER BY
    ''' list, such as "[fldDiscountResonDescription] DESC". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtDiscountReason
        ' Returns all rows, sorted by the caller's ORDER BY text after it passes through
        ' OrderByTerm.
        Dim dtReturn As clsDtDiscountReason
        Try
            Dim strSql As String
            ' Because the ORDER BY text becomes part of the SQL string, a malformed list makes the
            ' server reject the whole query. That failure then surfaces as the wrapped
            ' ApplicationException.
            strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason] ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtReturn = New clsDtDiscountReason()
                        sdaDataAdapter.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function
    ''' <summary>
    ''' Returns every row that matches all parameters exactly, or the whole table when none are
    ''' given. No match yields an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtDiscountReason
        Dim dtReturn As clsDtDiscountReason
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim colFieldsList As New List(Of String)
            strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                colFieldsList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If colFieldsList.Count > 0 Then
                strSql &= " WHERE " & Join(colFieldsList.ToArray, " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtReturn = New clsDtDiscountReason()
                        sdaDataAdapter.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function
    ''' <summary>
    ''' Combines the exact-match filter with sorting. The WHERE clause must be appended before ORDER
    ''' BY, because SQL requires that clause order.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtDiscountReason
        Dim dtReturn As clsDtDiscountReason
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim colFieldsList As New List(Of String)
            strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                colFieldsList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If colFieldsList.Count > 0 Then
                strSql &= " WHERE " & Join(colFieldsList.ToArray, " AND ")
            End If
            ' ORDER BY is always appended, even when no filter was added, so the result is "SELECT
            ' ... FROM [DiscountReason] ORDER BY ..." in that case.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtReturn = New clsDtDiscountReason()
                        sdaDataAdapter.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Sort variants share the GetDataTable prefix in their error messages.
            Throw New ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function
    ''' <summary>
    ''' Returns all rows that match the parameters, using LIKE for String values and "=" for any
    ''' other type, all combined with AND.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtDiscountReason
        Dim dtReturn As clsDtDiscountReason
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim colFieldsList As New List(Of String)
            strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    colFieldsList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    colFieldsList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If colFieldsList.Count > 0 Then
                strSql &= " WHERE " & Join(colFieldsList.ToArray, " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtReturn = New clsDtDiscountReason()
                        sdaDataAdapter.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function
    ''' <summary>
    ''' Applies the same LIKE-or-equals filter as GetDataTableLike, then sorts the matches by the
    ''' caller's ORDER BY text.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtDiscountReason
        Dim dtReturn As clsDtDiscountReason
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim colFieldsList As New List(Of String)
            strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A DBNull or Nothing value is not a String, so it falls to "=", and in SQL "=
                ' NULL" matches no row.
                If TypeOf spParam.Value Is String Then
                    colFieldsList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    colFieldsList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If colFieldsList.Count > 0 Then
                strSql &= " WHERE " & Join(colFieldsList.ToArray, " AND ")
            End If
            ' The ORDER BY goes last, after any WHERE clause, so sorting applies only to the
            ' filtered rows.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtReturn = New clsDtDiscountReason()
                        sdaDataAdapter.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function
    ''' <summary>
    ''' Returns a table holding the single row with this key, or an empty table if there is none.
    ''' This suits callers that bind to a DataTable rather than a row.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngfldDiscountResonID As Long) As clsDtDiscountReason
        Dim dtReturn As clsDtDiscountReason
        Try
            Dim strSql As String
            strSql = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason] WHERE [fldDiscountResonID] = @fldDiscountResonID"
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key is the only value in the query, so no caller-supplied names reach
                    ' the SQL text in this overload.
                    scCommand.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtReturn = New clsDtDiscountReason()
                        sdaDataAdapter.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function
#End Region

End Class
