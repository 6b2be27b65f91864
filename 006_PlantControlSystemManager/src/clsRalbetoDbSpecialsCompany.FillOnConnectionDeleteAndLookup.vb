' Builds and runs SQL against the SpecialsCompany table, whose rows pair a SpecialID with a
' CompanyID, and also searches a typed table that is already loaded in memory. The Fill family
' reads rows into a DataSet table named SpecialsCompany. It can select by an exact key pair, take
' every row, or use a WHERE clause built from caller-supplied SqlParameters, where each parameter
' name minus its '@' becomes a column name. Sort variants append an ORDER BY, and Like variants
' compare string values with LIKE instead of =. The Delete family runs the same key-pair or
' parameter-built filters as DELETE statements, either on a connection it opens itself or on the
' caller's connection and optional transaction. Each database method wraps failures in an
' ApplicationException that keeps the inner exception, but lets a ThreadAbortException through
' unchanged.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpecialsCompany

    ''' <summary>
    ''' Loads rows matching every supplied parameter, sorted by strOrderBy. String values compare
    ''' with LIKE and all others with =. With no parameters all rows load. strOrderBy is appended as
    ''' SQL text, not bound as a parameter, so it must be a valid ORDER BY list such as
    ''' "[CompanyID] DESC"; an empty one leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' One predicate per parameter, later joined with AND, so each extra parameter narrows
            ' the match rather than widening it.
            Dim aclWhere As New List(Of String)   ' Array of WHERE columns
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                ' The '@' is required because one name serves twice: as the bound placeholder, and
                ' with the '@' stripped, as the bracketed column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a String value gets LIKE, so '%' and '_' inside it act as wildcards. With
                ' @CompanyID = 7 (Int32) and @SpecialID = "1%" the clause becomes "[CompanyID] =
                ' @CompanyID AND [SpecialID] LIKE @SpecialID".
                If TypeOf spParam.Value Is String Then
                    ' Trim("@"c) strips '@' from both ends of the name, so "@CompanyID" yields the
                    ' column text [CompanyID].
                    aclWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aclWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' Now add the WHERE and ORDER BY clauses
            If aclWhere.Count > 0 Then
                ' With no parameters the WHERE clause is left out and every row is read.
                strSQL &= " WHERE " & Join(aclWhere.ToArray, " AND ")
            End If
            ' The ORDER BY text is concatenated into the SQL rather than bound, so it cannot come
            ' from a parameter.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                ' Fifteen seconds, half the SqlCommand default of 30; a slower query raises a
                ' timeout that the catch below wraps.
                scmdCommand.CommandTimeout = 15
                ' The caller's own parameter objects are bound, so their names must match the
                ' placeholders written into the WHERE clause above.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    ' SqlDataAdapter.Fill opens a closed connection and closes it again
                    ' afterwards. Rows are added to the DataSet table "SpecialsCompany", which is
                    ' created if it does not exist yet.
                    sdaAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrown as is, so a thread abort keeps its own type instead of being wrapped like
            ' other failures.
            Throw
        Catch ex As Exception
            ' Every other failure becomes an ApplicationException whose message names the table,
            ' with the original kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows matching one SpecialID and CompanyID pair. The command carries no
    ''' transaction, so on a connection with a pending local transaction use the overload that takes
    ''' one.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intSpecialID As Int32, ByVal intCompanyID As Int32)
        Try
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID"
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Int32 argument, so both keys are sent
                ' as int.
                scmdCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scmdCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    sdaAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same key-pair selection as Fill, with the ORDER BY text from OrderByTerm appended after the
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intSpecialID As Int32, ByVal intCompanyID As Int32)
        Try
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scmdCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    sdaAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row of the table inside the caller's transaction, with no filter and no sort.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            ' SqlCommand refuses to execute on a connection with a pending local transaction
            ' unless the command is given that transaction, so it is passed here.
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    sdaAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every row inside the transaction, ordered by the caller's ORDER BY text.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    sdaAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aclWhere As New List(Of String)   ' Array of WHERE columns
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Unlike the Like variants, no type test here: a string value must match exactly,
                ' and '%' is just a character.
                aclWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            ' Now add the WHERE clause
            If aclWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aclWhere.ToArray, " AND ")
            End If
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    sdaAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Exact-match parameter filter as in the Fill overload above, plus an ORDER BY, all inside the
    ''' caller's transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aclWhere As New List(Of String)   ' Array of WHERE columns
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aclWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            ' Now add the WHERE and ORDER BY clauses
            If aclWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aclWhere.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    sdaAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction-bound counterpart of FillLikeSort without an ORDER BY, so the rows come back in
    ''' whatever order the server returns them.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aclWhere As New List(Of String)   ' Array of WHERE columns
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aclWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aclWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' Now add the WHERE clause
            If aclWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aclWhere.ToArray, " AND ")
            End If
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    sdaAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the non-transaction FillLikeSort, with the command enlisted in the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aclWhere As New List(Of String)   ' Array of WHERE columns
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aclWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aclWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' Now add the WHERE and ORDER BY clauses
            If aclWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aclWhere.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    sdaAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Key-pair load inside the caller's transaction, so it sees that transaction's uncommitted
    ''' changes to the table.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpecialID As Int32, ByVal intCompanyID As Int32)
        Try
            Dim strSQL As String

            strSQL = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID"
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scmdCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    sdaAdapter.Fill(dsDataSet, "SpecialsCompany")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Fill: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens its own connection from modGlobals.Connection.RalbetoConnectionString, so the delete runs
    ''' outside any transaction the caller holds. A pair that does not exist affects no rows and
    ''' raises no error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intSpecialID As Int32, ByVal intCompanyID As Int32)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID"
            ' The connection lives only for this call, and Using disposes it even when
            ' ExecuteNonQuery throws.
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15
                    scmdCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                    scmdCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                    scmdCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Delete: Error deleting data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes on a connection this method opens itself, comparing every parameter with =. With no
    ''' parameters the WHERE clause is omitted and every row in the table is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aclWhere As New List(Of String)   ' Array of WHERE columns
            Dim strSQL As String

            strSQL = "DELETE FROM [SpecialsCompany]"
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                ' Names are checked only after the connection is opened; a bad name throws from
                ' inside the Using block, which still disposes the connection.
                For Each spParam As SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' Example: @CompanyID = 7 alone yields "DELETE FROM [SpecialsCompany] WHERE
                    ' [CompanyID] = @CompanyID", removing that company from every special.
                    aclWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next spParam
                ' Now add the WHERE clause
                If aclWhere.Count > 0 Then
                    strSQL &= " WHERE " & Join(aclWhere.ToArray, " AND ")
                End If
                Using scmdCommand As New SqlCommand(strSQL, scConnection)
                    scmdCommand.CommandTimeout = 15
                    scmdCommand.Parameters.AddRange(aspParams)
                    scmdCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Delete: Error deleting data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Key-pair delete on the caller's connection, which must already be open because
    ''' ExecuteNonQuery does not open it. It is not closed here, so the caller keeps ownership.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intSpecialID As Int32, ByVal intCompanyID As Int32)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID"
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scmdCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                scmdCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Delete: Error deleting data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Parameter-built delete on the caller's open connection with no transaction. An empty
    ''' parameter list deletes every row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aclWhere As New List(Of String)   ' Array of WHERE columns
            Dim strSQL As String

            strSQL = "DELETE FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aclWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            ' Now add the WHERE clause
            If aclWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aclWhere.ToArray, " AND ")
            End If
            Using scmdCommand As New SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddRange(aspParams)
                scmdCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Delete: Error deleting data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Key-pair delete enlisted in the caller's transaction, so a rollback restores the row and a
    ''' commit makes the removal permanent.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpecialID As Int32, ByVal intCompanyID As Int32)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID"
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                scmdCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)
                scmdCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Delete: Error deleting data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Parameter-built delete inside the caller's transaction. As elsewhere, no parameters means
    ''' the whole table is emptied, but only once the transaction commits.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aclWhere As New List(Of String)   ' Array of WHERE columns
            Dim strSQL As String

            strSQL = "DELETE FROM [SpecialsCompany]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aclWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam
            ' Now add the WHERE clause
            If aclWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aclWhere.ToArray, " AND ")
            End If
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15
                scmdCommand.Parameters.AddRange(aspParams)
                scmdCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.Delete: Error deleting data from table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Searches an in-memory typed table with a DataTable.Select filter, not SQL, and returns the
    ''' first matching row or Nothing. The SqlParameters only carry names and values here: nothing
    ''' is sent to the server, and each value is written into the filter text as a literal.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany
        Dim aclFilter As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' The name check comes first because Substring(1) below drops the first character
                ' unconditionally.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' Single quotes are doubled so the value stays one literal; "O'Neil" becomes
                    ' "= 'O''Neil'".
                    aclFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr of a Boolean gives "True" or "False", which the DataTable expression
                    ' parser reads as boolean literals.
                    aclFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    ' Dates go between # delimiters, month first, with the invariant culture and
                    ' seven fractional digits so the filter matches to the tick. For example, 3
                    ' Feb at 14:05 becomes #02/03/yyyy 14:05:00.0000000#.
                    aclFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant number format writes '.' as the decimal separator whatever the
                    ' thread culture is; for example, @CompanyID = 7 yields "CompanyID = 7".
                    aclFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is System.Guid Then
                    ' A Guid is written as a quoted string, which the expression parser compares
                    ' against the Guid column.
                    aclFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other value type cannot be written as a literal, so the lookup refuses
                    ' it rather than build a filter.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next spParam

            ' Predicates are joined with AND. With no parameters the filter is an empty string,
            ' Select returns every row, and the method yields the table's first row.
            Dim drRows() As clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany = CType(dtTable.Select(String.Join(" AND ", aclFilter.ToArray)), clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany())
            ' Returning Nothing on no match lets callers test for absence without catching an
            ' exception.
            If drRows Is Nothing OrElse drRows.Length = 0 Then
                Return Nothing
            Else
                ' When several rows match, only the first is returned, in the order Select
                ' produced, since no sort is given.
                Return drRows(0)
            End If
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.LookupDataRowFromTable: Error filtering data in table ""SpecialsCompany"": " & ex.Message, ex)
        End Try
    End Function

End Class
