' Reads, deletes and filters rows of the MSAUOSS table, whose columns are fldMSAUOSS and
' fldMSAOSSC. The Fill and Delete overloads build SQL text in which each SqlParameter name, minus
' its '@', also serves as the column name. The Param functions at the end produce parameters
' shaped for that rule. Fill overloads load into the "MSAUOSS" table of the caller's DataSet,
' using the caller's connection and transaction; Delete overloads either open their own connection
' or use the caller's. The Lookup functions never reach the database: they filter an already
' filled clsDtMSAUOSS in memory through DataTable.Select. Failures are rewrapped in
' ApplicationException, while ThreadAbortException passes through unchanged.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAUOSS

#Region " Fill "

    ' Fills a Data Set with records from the MSAUOSS Table
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' strOrderBy is appended exactly as given, so it must be a complete ORDER BY list such as
        ' "[fldMSAOSSC] DESC".
        Try
            ' OrderByTerm supplies the text after ORDER BY. There is no WHERE clause, so every row
            ' of MSAUOSS is loaded.
            Dim strSQLString As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLString, scConnection, stTransaction)
                ' Every command in this file uses a 30 second timeout; a slower statement fails
                ' with a timeout exception, which the Catch below rewraps.
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' DataAdapter.Fill creates the "MSAUOSS" table in the DataSet if it is missing
                    ' and adds to it otherwise. If that table has no primary key, a second Fill
                    ' appends the same rows again instead of refreshing them.
                    daAdapter.Fill(dsDataSet, "MSAUOSS")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Catch clauses are tested in order, so this one must stay ahead of Catch ex As
            ' Exception; otherwise an aborting thread would be reported as a data error inside an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException. Every Fill overload uses the same
            ' "Fill" message prefix, so only the stack trace tells which overload failed.
            Throw New System.ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQLString As String ' SQL statement
            Dim spParam As SqlParameter ' Iterator variable
            Dim strWhere As New List(Of String) ' Contains the criteria for selecting the records
            strSQLString = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]" ' Build SQL Statement
            For Each spParam In aspParams
                ' The name serves as the placeholder and, without the '@', as the column name, so
                ' names lacking it are rejected before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so "@fldMSAUOSS" becomes the
                ' condition "[fldMSAUOSS] = @fldMSAUOSS".
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            ' Conditions are joined with AND, so each added parameter narrows the result rather
            ' than widening it.
            If strWhere.Count > 0 Then strSQLString &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLString, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The same SqlParameter objects that supplied the names are bound here, so every
                ' placeholder in the text has exactly one matching value.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "MSAUOSS")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters exactly like the parameter Fill, then appends the ORDER BY produced by OrderByTerm.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQLString As String ' SQL statement
            Dim spParam As SqlParameter ' Iterator variable
            Dim strWhere As New List(Of String) ' Contains the criteria for selecting the records
            strSQLString = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]" ' Build SQL Statement
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If strWhere.Count > 0 Then strSQLString &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            ' Appended after the WHERE clause because SQL requires ORDER BY to follow it.
            strSQLString &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLString, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "MSAUOSS")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the parameter Fill, except that a parameter whose Value is a String is compared
    ''' with LIKE. The caller therefore puts any % or _ wildcards into the value itself. Values of
    ''' any other type, DBNull included, are compared with =.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQLString As String ' SQL statement
            Dim spParam As SqlParameter ' Iterator variable
            Dim strWhere As New List(Of String) ' Contains the criteria for selecting the records
            strSQLString = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]" ' Build SQL Statement
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: a String value "AB%" on @fldName gives "[fldName] LIKE @fldName", which
                ' matches values starting with AB; an Integer 7 gives "[fldName] = @fldName".
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If strWhere.Count > 0 Then strSQLString &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLString, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "MSAUOSS")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines FillLike's choice between LIKE and equality with an ORDER BY produced by
    ''' OrderByTerm, which is placed after the WHERE clause.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQLString As String ' SQL statement
            Dim spParam As SqlParameter ' Iterator variable
            Dim strWhere As New List(Of String) ' Contains the criteria for selecting the records
            strSQLString = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]" ' Build SQL Statement
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If strWhere.Count > 0 Then strSQLString &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            strSQLString &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLString, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "MSAUOSS")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows whose fldMSAUOSS equals the given key, using a fixed statement instead of one
    ''' built from parameters.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldMSAUOSS As Integer)
        Try
            Dim strSQLString As String ' SQL statement
            strSQLString = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS] WHERE [fldMSAUOSS] = @fldMSAUOSS" ' Build SQL Statement
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLString, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.Int from the Integer argument, which matches what
                ' ParamfldMSAUOSS sets explicitly.
                cmdToExecute.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "MSAUOSS")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.Fill: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " Delete "

    ''' <summary>
    ''' Deletes by fldMSAUOSS on a new connection built from
    ''' modGlobals.Connection.PcsConnectionString. The delete therefore commits on its own and is
    ''' not part of any transaction the caller holds.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intfldMSAUOSS As Integer)
        Try
            Dim strSQLString As String ' SQL statement
            strSQLString = "DELETE FROM [MSAUOSS] WHERE [fldMSAUOSS] = @fldMSAUOSS" ' Build SQL Statement
            Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' ExecuteNonQuery needs an open connection, whereas DataAdapter.Fill would open
                ' one itself, so the connection is opened explicitly here.
                cnConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQLString, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)
                    cmdToExecute.ExecuteNonQuery()
                End Using
                ' Reached only on success; if ExecuteNonQuery throws, leaving the Using block
                ' still disposes and closes the connection.
                cnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.Delete: Error deleting data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows that match every parameter by equality, on its own connection. With no
    ''' parameters no WHERE clause is added, and every row in MSAUOSS is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQLString As String ' SQL statement
            Dim spParam As SqlParameter ' Iterator variable
            Dim strWhere As New List(Of String) ' Contains the criteria for selecting the records
            strSQLString = "DELETE FROM [MSAUOSS]" ' Build SQL Statement
            Using cnConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                ' The name checks run after Open in this overload; a bad name throws there, and
                ' the Using block still closes the connection.
                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next spParam
                If strWhere.Count > 0 Then strSQLString &= " WHERE " & Join(strWhere.ToArray(), " AND ")
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQLString, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    ' The affected-row count returned by ExecuteNonQuery is not used, so a
                    ' condition that matches nothing completes without any error.
                    cmdToExecute.ExecuteNonQuery()
                End Using
                cnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.Delete: Error deleting data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the caller's connection, which must already be open, and leaves it open. No Transaction
    ''' is set on the command, and ADO.NET refuses to run it while that connection has a pending
    ''' local transaction; use the overload that takes stTransaction in that case.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intfldMSAUOSS As Integer)
        Try
            Dim strSQLString As String ' SQL statement
            strSQLString = "DELETE FROM [MSAUOSS] WHERE [fldMSAUOSS] = @fldMSAUOSS" ' Build SQL Statement
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLString, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.Delete: Error deleting data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Parameter Delete on the caller's open connection, outside any transaction. As in the other
    ''' parameter Deletes, an empty list removes every row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQLString As String ' SQL statement
            Dim spParam As SqlParameter ' Iterator variable
            Dim strWhere As New List(Of String) ' Contains the criteria for selecting the records
            strSQLString = "DELETE FROM [MSAUOSS]" ' Build SQL Statement
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If strWhere.Count > 0 Then strSQLString &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLString, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.Delete: Error deleting data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enlists the delete in stTransaction, so it commits or rolls back with the caller's other
    ''' work; stTransaction must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldMSAUOSS As Integer)
        Try
            Dim strSQLString As String ' SQL statement
            strSQLString = "DELETE FROM [MSAUOSS] WHERE [fldMSAUOSS] = @fldMSAUOSS" ' Build SQL Statement
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLString, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldMSAUOSS", intfldMSAUOSS)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.Delete: Error deleting data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional parameter Delete. An empty parameter list removes all rows once the caller
    ''' commits.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQLString As String ' SQL statement
            Dim spParam As SqlParameter ' Iterator variable
            Dim strWhere As New List(Of String) ' Contains the criteria for selecting the records
            strSQLString = "DELETE FROM [MSAUOSS]" ' Build SQL Statement
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If strWhere.Count > 0 Then strSQLString &= " WHERE " & Join(strWhere.ToArray(), " AND ")
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQLString, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.Delete: Error deleting data from table ""MSAUOSS"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " Lookup "

    ' Returns a single row from the MSAUOSS Table as a DataRow
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtMSAUOSS, ByVal ParamArray aspParams() As SqlParameter) As clsDrMSAUOSS
        ' The conditions use DataColumn expression syntax for DataTable.Select, not T-SQL. Select
        ' cannot bind parameters, so values are written in as literals. Column names come from
        ' dropping only the first character of the parameter name.
        Dim strWhere As New List(Of String) ' Contains the criteria for selecting the records

        Try
            ' Build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' String literals are wrapped in single quotes with embedded quotes doubled,
                    ' so it's becomes 'it''s'.
                    strWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr of a Boolean yields True or False, which the expression syntax accepts
                    ' as literals.
                    strWhere.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    ' Dates are placed between # signs in month/day/year order with seven
                    ' fractional-second digits, formatted with the invariant culture so the
                    ' current culture has no effect.
                    strWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Strings are tested first, so numeric text is still quoted as a string.
                    ' Invariant formatting keeps '.' as the decimal separator, so 1.5 stays 1.5
                    ' rather than 1,5 under a comma culture.
                    strWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' A Guid is compared as quoted text in its default hyphenated form.
                    strWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other value type, DBNull included, is rejected here instead of being
                    ' converted.
                    Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next spParam

            ' All conditions are joined with AND. With no parameters the filter is an empty
            ' string, and Select returns every row of dtTable.
            Dim rowSearch() As clsDrMSAUOSS = CType(dtTable.Select(String.Join(" AND ", strWhere.ToArray())), clsDrMSAUOSS())
            ' Select returns an empty array when nothing matches; that case returns Nothing, so
            ' callers must check for it.
            If rowSearch Is Nothing OrElse rowSearch.Length = 0 Then
                Return Nothing
            Else
                ' When several rows match, only the first in the order Select returns them is
                ' given back.
                Return rowSearch(0)
            End If
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.LookupDataRowFromTable: Error filtering data in table ""MSAUOSS"": " & ex.Message, ex)
        End Try
    End Function

    ' Returns all rows that match the query as a DataTable
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtMSAUOSS, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSAUOSS
        ' Builds its filter the same way as LookupDataRowFromTable but collects every match.
        Dim strWhere As New List(Of String) ' Contains the criteria for selecting the records

        Try
            ' The result goes into a separate new table, and dtTable itself is left unchanged.
            Dim dtReturn As clsDtMSAUOSS = New clsDtMSAUOSS

            ' Build the WHERE clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    strWhere.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    strWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    strWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    strWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next spParam

            Dim rowsSearch() As clsDrMSAUOSS = CType(dtTable.Select(String.Join(" AND ", strWhere.ToArray())), clsDrMSAUOSS())
            If Not rowsSearch Is Nothing Then
                For Each drFound As clsDrMSAUOSS In rowsSearch
                    ' ImportRow copies both the values and the row state, so edits to the returned
                    ' rows do not reach dtTable. When nothing matches, an empty table is returned,
                    ' never Nothing.
                    dtReturn.ImportRow(drFound)
                Next drFound
            End If

            Return dtReturn
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbMSAUOSS.LookupDataTableFromTable: Error filtering data in table ""MSAUOSS"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Parameter Initialization "

    Friend Shared Function ParamfldMSAUOSS(ByVal intfldMSAUOSS As Integer) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@fldMSAUOSS", _
            .SqlDbType = SqlDbType.Int, _
            .Value = intfldMSAUOSS _
        }
    End Function

    ''' <summary>
    ''' Does the same for fldMSAOSSC. Its Value is a boxed Integer, so the Lookup functions format
    ''' it as a number.
    ''' </summary>
    Friend Shared Function ParamfldMSAOSSC(ByVal intfldMSAOSSC As Integer) As SqlParameter
        Return New SqlParameter With { _
            .ParameterName = "@fldMSAOSSC", _
            .SqlDbType = SqlDbType.Int, _
            .Value = intfldMSAOSSC _
        }
    End Function

#End Region

End Class
