Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbPosTillCountDenominations

#Region " Field Name Constants "

#End Region

#Region " Db Functions "

    ''' <summary>
    ''' Updates the database record represented by the passed in data row object.
    ''' </summary>
    ''' <param name="scConnection">Sql connection object - needs to be open</param>
    ''' <param name="drRow">Data row object representing the database record to be updated</param>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrPosTillCountDenominations)

        Try
            Dim strSql As String
            strSql = "UPDATE [PosTillCountDenominations] SET [Name] = @Name, [Value] = @Value, [SortIndex] = @SortIndex WHERE [DenominationID] = @DenominationID"
            Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection)
                ' The timeout is in seconds and applies to the statement, not to opening the
                ' connection.
                cmdUpdate.CommandTimeout = 30
                ' The row is read through the field-name constants. A DBNull in the row is sent as
                ' NULL, and any NOT NULL constraint is enforced by the server, not here.
                cmdUpdate.Parameters.Add("@DenominationID", SqlDbType.Int).Value = drRow(FieldNameDenominationID)
                cmdUpdate.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
                cmdUpdate.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
                cmdUpdate.Parameters.Add("@SortIndex", SqlDbType.Int).Value = drRow(FieldNameSortIndex)
                ' The affected row count is not checked. A DenominationID that matches no row
                ' updates nothing and raises no error.
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Catch order matters. Without this clause the general Exception handler would catch
            ' the abort first and wrap it in an ApplicationException. Here it is rethrown
            ' unchanged.
            Throw ' Don't report thread abort.
        Catch ex As Exception
            ' All other failures are wrapped with the table name. This covers closed connections,
            ' timeouts, conversion of row values and server errors. The original exception stays
            ' as InnerException.
            Throw New System.ApplicationException("clsDbPosTillCountDenominations.Update: Error updating record in table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates the database record whose primary key values match the passed in data values.
    ''' </summary>
    ''' <param name="scConnection">Sql connection object - needs to be open</param>
    ''' <param name="intDenominationID">Value of the DenominationID column for the record to be updated</param>
    ''' <param name="aspParams">One or more SqlParameter objects containing the values to  be updated to the record</param>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intDenominationID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSql As String
        Dim lstSet As New List(Of String)

        Try
            ' Build SQL statement with  all of the supplied parameters
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Each parameter name must be the column name with a leading '@', because the
                ' column name is taken from it. The ApplicationException thrown here is caught by
                ' the general handler below and wrapped again, so the caller sees it as the inner
                ' exception.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Strips the '@' to get the column. For example, "@SortIndex" becomes "[SortIndex]
                ' = @SortIndex". The Value of the SqlParameter is sent as given.
                lstSet.Add("[" & spParam.ParameterName.TrimStart(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the SET list is empty and the statement fails on the server. That
            ' failure reaches the caller as the ApplicationException below. Only the columns
            ' passed in are changed, and the others keep their stored values.
            strSql = "UPDATE [PosTillCountDenominations] SET " & String.Join(", ", lstSet.ToArray) & " WHERE [DenominationID] = @DenominationID"

            Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection)
                cmdUpdate.CommandTimeout = 30
                ' The key parameter is added before the caller's, and the WHERE clause always uses
                ' only DenominationID.
                cmdUpdate.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
                ' The caller's SqlParameter objects are attached to this command's collection.
                ' ADO.NET rejects a SqlParameter that already belongs to another command, so pass
                ' new parameter objects on each call.
                cmdUpdate.Parameters.AddRange(aspParams)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Don't report thread abort.
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCountDenominations.Update: Error updating record in table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

    End Sub

#Region " Transaction Support "

    ''' <summary>
    ''' Updates the database record whose primary key values match the passed in data values.
    ''' </summary>
    ''' <param name="scConnection">Sql connection object - needs to be open</param>
    ''' <param name="stTransaction">Database transaction object to be used in the database update</param>
    ''' <param name="intDenominationID">Value to be stored in the DenominationID column of the record</param>
    ''' <param name="strName">Value to be stored in the Name column of the record</param>
    ''' <param name="decValue">Value to be stored in the Value column of the record</param>
    ''' <param name="intSortIndex">Value to be stored in the SortIndex column of the record</param>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
       ByVal intDenominationID As Integer, ByVal strName As String, ByVal decValue As Decimal, ByVal intSortIndex As Integer)

        Try
            Dim strSql As String
            strSql = "UPDATE [PosTillCountDenominations] SET [Name] = @Name, [Value] = @Value, [SortIndex] = @SortIndex WHERE [DenominationID] = @DenominationID"
            ' Runs inside the caller's transaction. The caller commits or rolls back, and the
            ' connection stays open for the caller to manage.
            Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
                ' No size is set, so the NVarChar length is taken from the string passed in. A
                ' Nothing value for strName is not converted to DBNull here.
                cmdUpdate.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
                cmdUpdate.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
                cmdUpdate.Parameters.Add("@SortIndex", SqlDbType.Int).Value = intSortIndex
                ' As with the other overloads, a missing DenominationID updates no row and gives
                ' no error.
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Don't report thread abort.
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCountDenominations.Update: Error updating record in table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates the database record represented by the passed in data row object.
    ''' </summary>
    ''' <param name="scConnection">Sql connection object - needs to be open</param>
    ''' <param name="stTransaction">Database transaction object to be used in the database update</param>
    ''' <param name="drRow">Data row object representing the database record to be updated</param>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
       ByVal drRow As clsDrPosTillCountDenominations)

        Try
            Dim strSql As String
            strSql = "UPDATE [PosTillCountDenominations] SET [Name] = @Name, [Value] = @Value, [SortIndex] = @SortIndex WHERE [DenominationID] = @DenominationID"
            Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 30
                ' Same mapping as the non-transaction row overload. The row must contain all four
                ' columns named by the constants, or the indexer throws.
                cmdUpdate.Parameters.Add("@DenominationID", SqlDbType.Int).Value = drRow(FieldNameDenominationID)
                cmdUpdate.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
                cmdUpdate.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
                cmdUpdate.Parameters.Add("@SortIndex", SqlDbType.Int).Value = drRow(FieldNameSortIndex)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Don't report thread abort.
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCountDenominations.Update: Error updating record in table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates the database record whose primary key values match the passed in data values.
    ''' </summary>
    ''' <param name="scConnection">Sql connection object - needs to be open</param>
    ''' <param name="stTransaction">Database transaction object to be used in the database update</param>
    ''' <param name="intDenominationID">Value of the DenominationID column for the record to be updated</param>
    ''' <param name="aspParams">One or more SqlParameter objects containing the values to  be updated to the record</param>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
       ByVal intDenominationID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSql As String
        Dim lstSet As New List(Of String)

        Try
            ' Build SQL statement with  all of the supplied parameters
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Same rule as the other SET builder: the name after '@' must be a column of
                ' PosTillCountDenominations. An empty parameter list leaves "SET  WHERE", which
                ' the server rejects.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstSet.Add("[" & spParam.ParameterName.TrimStart(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            strSql = "UPDATE [PosTillCountDenominations] SET " & String.Join(", ", lstSet.ToArray) & " WHERE [DenominationID] = @DenominationID"

            ' Passing the transaction is required. A SqlCommand on a connection with a pending
            ' local transaction is refused unless its Transaction is set. The transaction must
            ' belong to scConnection.
            Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
                ' Attaches the caller's parameter objects to this command, so they cannot be added
                ' to another command afterwards.
                cmdUpdate.Parameters.AddRange(aspParams)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Don't report thread abort.
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCountDenominations.Update: Error updating record in table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Returns the first record of the table.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow() As clsDrPosTillCountDenominations

        Dim drResult As clsDrPosTillCountDenominations = Nothing

        Try
            ' There is no WHERE and no ORDER BY. "First" is whichever row the server returns
            ' first, which SQL does not guarantee. The whole table is loaded to return one row.
            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            ' Every read opens its own connection from the global connection string. It runs
            ' outside any transaction a caller holds open on another connection.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdSelect.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        Using dtTable As New clsDtPosTillCountDenominations
                            sdaAdapter.Fill(dtTable)
                            ' An empty table returns Nothing rather than throwing, so callers must
                            ' test for Nothing.
                            If dtTable.Rows.Count > 0 Then
                                ' The cast requires the typed table to create rows of the typed
                                ' row class.
                                drResult = CType(dtTable.Rows(0), clsDrPosTillCountDenominations)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Don't report thread abort.
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCountDenominations.GetDataRow: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return drResult

    End Function

    ''' <summary>
    ''' Returns the first record whose column values equal the passed in parameter values.
    ''' </summary>
    ''' <param name="aspParams">SqlParameter objects named after the columns to be matched</param>
    Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPosTillCountDenominations

        Dim drResult As clsDrPosTillCountDenominations = Nothing

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name. For example, "@Value" becomes
                ' "[Value] = @Value".
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause, and the result is the same as the
            ' parameterless GetDataRow.
            If lstWhere.Count > 0 Then
                ' All conditions must hold. For example, @Name and @Value give "WHERE [Name] =
                ' @Name AND [Value] = @Value".
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdSelect.CommandTimeout = 30
                    ' The caller's parameters supply the values for the placeholders built above,
                    ' so their names must match exactly.
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        Using dtTable As New clsDtPosTillCountDenominations
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drResult = CType(dtTable.Rows(0), clsDrPosTillCountDenominations)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Don't report thread abort.
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCountDenominations.GetDataRow: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return drResult

    End Function

    ''' <summary>
    ''' Returns the first record matching the passed in parameter values; string values are matched with LIKE.
    ''' </summary>
    ''' <param name="aspParams">SqlParameter objects named after the columns to be matched</param>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPosTillCountDenominations

        Dim drResult As clsDrPosTillCountDenominations = Nothing

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' LIKE is used only when the Value is a String. The caller supplies any wildcards,
                ' for example "Coin%", and %, _ and [ ] are not escaped here. Numbers, DBNull and
                ' Nothing use "=", and "= NULL" matches no row under default ANSI null handling.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        Using dtTable As New clsDtPosTillCountDenominations
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drResult = CType(dtTable.Rows(0), clsDrPosTillCountDenominations)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Don't report thread abort.
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCountDenominations.GetDataRow: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return drResult

    End Function

    ''' <summary>
    ''' Returns the record whose primary key matches the passed in value.
    ''' </summary>
    ''' <param name="intDenominationID">Value of the DenominationID column for the record to be retrieved</param>
    Friend Overloads Shared Function GetDataRow(ByVal intDenominationID As Integer) As clsDrPosTillCountDenominations

        Dim drResult As clsDrPosTillCountDenominations = Nothing

        Try
            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations] WHERE [DenominationID] = @DenominationID"
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdSelect.CommandTimeout = 30
                    ' AddWithValue infers SqlDbType.Int from the Integer argument.
                    cmdSelect.Parameters.AddWithValue("@DenominationID", intDenominationID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        Using dtTable As New clsDtPosTillCountDenominations
                            sdaAdapter.Fill(dtTable)
                            ' No matching DenominationID returns Nothing.
                            If dtTable.Rows.Count > 0 Then
                                drResult = CType(dtTable.Rows(0), clsDrPosTillCountDenominations)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Don't report thread abort.
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCountDenominations.GetDataRow: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return drResult

    End Function

    ''' <summary>
    ''' Returns all records of the table.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable() As clsDtPosTillCountDenominations

        Dim dtResult As clsDtPosTillCountDenominations

        Try
            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdSelect.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        ' The returned table is not disposed here, and the caller owns it. When no
                        ' rows exist it is empty, never Nothing.
                        dtResult = New clsDtPosTillCountDenominations
                        sdaAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Don't report thread abort.
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dtResult

    End Function

    ''' <summary>
    ''' Returns all records of the table in the passed in order.
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY expression</param>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtPosTillCountDenominations

        Dim dtResult As clsDtPosTillCountDenominations

        Try
            ' ORDER BY cannot be passed as a SqlParameter, so the text is concatenated into the
            ' statement. It is checked first, and a failed check never reaches the server.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' For example, "SortIndex, [Name] DESC" passes the check and is appended as written.
            ' Column names are not compared with the table, so an unknown column fails on the
            ' server.
            Dim strSql As String = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations] ORDER BY " & strOrderBy
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdSelect.CommandTimeout = 30
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        dtResult = New clsDtPosTillCountDenominations
                        sdaAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Don't report thread abort.
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dtResult

    End Function

    ''' <summary>
    ''' Returns the records whose column values equal the passed in parameter values.
    ''' </summary>
    ''' <param name="aspParams">SqlParameter objects named after the columns to be matched</param>
    Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosTillCountDenominations

        Dim dtResult As clsDtPosTillCountDenominations

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Exact matches only, joined with AND. No parameters returns the whole table.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdSelect.CommandTimeout = 30
                    ' The placeholders in the WHERE text are filled by these same parameter
                    ' objects.
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        dtResult = New clsDtPosTillCountDenominations
                        sdaAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Don't report thread abort.
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dtResult

    End Function

    ''' <summary>
    ''' Returns the records whose column values equal the passed in parameter values, in the passed in order.
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY expression</param>
    ''' <param name="aspParams">SqlParameter objects named after the columns to be matched</param>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosTillCountDenominations

        Dim dtResult As clsDtPosTillCountDenominations

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' Validation runs after the WHERE clause is built but before the connection is opened.
            ' A bad sort expression therefore costs no round trip.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' Only text that passed IsValidOrderBy is appended.
            strSql = strSql & " ORDER BY " & strOrderBy

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        dtResult = New clsDtPosTillCountDenominations
                        sdaAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Don't report thread abort.
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dtResult

    End Function

    ''' <summary>
    ''' Returns the records matching the passed in parameter values; string values are matched with LIKE.
    ''' </summary>
    ''' <param name="aspParams">SqlParameter objects named after the columns to be matched</param>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosTillCountDenominations

        Dim dtResult As clsDtPosTillCountDenominations

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Strings are matched with LIKE and everything else with "=". A NULL value in a
                ' "=" condition matches no row.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        dtResult = New clsDtPosTillCountDenominations
                        sdaAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Don't report thread abort.
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dtResult

    End Function

    ''' <summary>
    ''' Returns the records matching the passed in parameter values, in the passed in order; string values are matched with LIKE.
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY expression</param>
    ''' <param name="aspParams">SqlParameter objects named after the columns to be matched</param>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosTillCountDenominations

        Dim dtResult As clsDtPosTillCountDenominations

        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same LIKE rule as GetDataTableLike. The sort check follows the WHERE build.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSql = strSql & " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            ' A Nothing or empty sort expression fails here. There is no unsorted fallback.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            strSql = strSql & " ORDER BY " & strOrderBy

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        dtResult = New clsDtPosTillCountDenominations
                        sdaAdapter.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw ' Don't report thread abort.
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCountDenominations.GetDataTable: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)
        End Try

        Return dtResult

    End Function

    ''' <summary>
    ''' Checks that an ORDER BY expression holds only column names, each optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY expression to be checked</param>
    Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean

        ' Nothing is rejected before the regex, which would otherwise throw ArgumentNullException.
        If strOrderBy Is Nothing Then
            Return False
        End If
        ' Accepts comma-separated terms of word characters, dots and square brackets, each
        ' optionally followed by ASC or DESC in any case. "Value desc" and "[dbo].[SortIndex] ASC,
        ' Name" pass. "Value + 1", "SortIndex DESC;" and an empty string fail. In .NET, \w also
        ' matches underscore and non-ASCII letters.
        Return System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, _
            "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*(,\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*)*$", _
            System.Text.RegularExpressions.RegexOptions.IgnoreCase)

    End Function

#End Region

End Class
