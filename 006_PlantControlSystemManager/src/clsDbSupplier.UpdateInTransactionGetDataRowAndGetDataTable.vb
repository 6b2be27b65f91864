' Reads and updates rows of the Supplier table through ADO.NET, returning them as clsDtSupplier
' tables or single clsDrSupplier rows. The two Update overloads run on a connection and
' transaction the caller has already opened and leave commit or rollback to the caller, while each
' read opens, fills and closes its own connection built from
' modGlobals.Connection.PcsConnectionString. Filtered reads turn each SqlParameter's name, minus
' its leading @, into a bracketed column name and join the tests with AND, using LIKE for string
' values in the Like variants. The Sort variants pass the sort text through IsSafeOrderBy before
' it is appended after ORDER BY, and every failure except ThreadAbortException comes back as an
' ApplicationException naming the method, with the original kept as InnerException.
#Region "Imports statements"

Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

#End Region

Partial Friend NotInheritable Class clsDbSupplier

#Region "Supplier Table Declarations"

#End Region

    ''' <summary>
    ''' Accepts only a comma-separated list of plain, dotted or bracketed column names, each
    ''' optionally followed by ASC or DESC, so a sort such as "[fldSupplierName] DESC,
    ''' fldSupplierCity" passes and anything else is rejected. Nothing and an empty string both
    ''' pass and leave the rows unsorted.
    ''' </summary>
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' Nothing is turned into an empty string first because Regex.IsMatch throws
        ' ArgumentNullException on a Nothing input.
        Return Regex.IsMatch(If(strOrderBy, String.Empty), SortListOrBlankPattern)
    End Function

    ''' <summary>
    ''' Writes every field of drRow back to the Supplier row whose fldSupplierCode equals the code
    ''' held in drRow. It runs inside the caller's open connection and transaction and neither
    ''' commits, closes nor disposes them, so the change only lasts if the caller commits.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrSupplier)
        Try
            ' fldSupplierCode appears only in the WHERE clause, so it is never changed. The value
            ' used is whatever the row currently holds, so editing the code in drRow before
            ' calling this makes the update target the new code.
            Dim strSQL As String = "UPDATE [Supplier] SET [fldSupplierName] = @fldSupplierName, [fldSupplierAddress] = @fldSupplierAddress, [fldSupplierCity] = @fldSupplierCity, [fldSupplierPostCode] = @fldSupplierPostCode, [fldSupplierTel] = @fldSupplierTel, [fldSupplierFax] = @fldSupplierFax, [fldSupplierEmail] = @fldSupplierEmail, [fldSupplierWeb] = @fldSupplierWeb, [fldSupplierABN] = @fldSupplierABN, [fldSupplierContact1] = @fldSupplierContact1, [fldSupplierContact2] = @fldSupplierContact2, [fldSupplierActive] = @fldSupplierActive, [fldSupplierState] = @fldSupplierState, [fldSupplierTerms] = @fldSupplierTerms WHERE [fldSupplierCode] = @fldSupplierCode"
            ' The transaction must be attached here: SqlClient refuses to run a command on a
            ' connection that has a pending local transaction unless the command is enlisted in
            ' it.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds, after which SqlClient raises a timeout SqlException that the
                ' general catch below wraps.
                scCommand.CommandTimeout = 30
                ' A DBNull in a column of drRow is passed through as DBNull, so the database
                ' column is set to NULL rather than to an empty string or zero.
                scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierCode)
                scCommand.Parameters.Add("@fldSupplierName", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierName)
                scCommand.Parameters.Add("@fldSupplierAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierAddress)
                scCommand.Parameters.Add("@fldSupplierCity", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierCity)
                scCommand.Parameters.Add("@fldSupplierPostCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierPostCode)
                scCommand.Parameters.Add("@fldSupplierTel", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierTel)
                scCommand.Parameters.Add("@fldSupplierFax", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierFax)
                ' Email and Terms are sent as NVarChar while the other text fields go as VarChar;
                ' keep these types in step with the table's column types when adding or changing
                ' fields.
                scCommand.Parameters.Add("@fldSupplierEmail", SqlDbType.NVarChar).Value = drRow(FieldNamefldSupplierEmail)
                scCommand.Parameters.Add("@fldSupplierWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierWeb)
                scCommand.Parameters.Add("@fldSupplierABN", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierABN)
                scCommand.Parameters.Add("@fldSupplierContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierContact1)
                scCommand.Parameters.Add("@fldSupplierContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierContact2)
                ' The Bit parameter expects a Boolean in the row's active column; a DBNull there
                ' writes NULL.
                scCommand.Parameters.Add("@fldSupplierActive", SqlDbType.Bit).Value = drRow(FieldNamefldSupplierActive)
                scCommand.Parameters.Add("@fldSupplierState", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierState)
                scCommand.Parameters.Add("@fldSupplierTerms", SqlDbType.NVarChar).Value = drRow(FieldNamefldSupplierTerms)
                ' The affected-row count is ignored, so a code that matches no row changes nothing
                ' and raises no error.
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrown as is so the general Exception catch below does not wrap it; this catch has
            ' to stay first, because the broader catch would otherwise take it.
            Throw
        Catch ex As Exception
            ' The original exception, such as a SqlException, remains reachable through
            ' InnerException.
            Throw New ApplicationException("clsDbSupplier.Update: Error updating record in table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates only the columns named by aspParams on the row whose fldSupplierCode equals
    ''' strfldSupplierCode, within the caller's open connection and transaction. Each parameter
    ''' name, without its @, must be a Supplier column.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldSupplierCode As String, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim lstSet As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' This check sits inside the Try, so a missing @ reaches the caller wrapped a
                ' second time by the catch below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A parameter named "@fldSupplierTel" becomes "[fldSupplierTel] =
                ' @fldSupplierTel". TrimStart strips only leading @ characters.
                lstSet.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With an empty aspParams the SET clause is empty, the server rejects the statement,
            ' and the error comes back wrapped as an ApplicationException.
            strSQL = "UPDATE [Supplier] SET " & String.Join(", ", lstSet.ToArray()) & " WHERE [fldSupplierCode] = @fldSupplierCode"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' aspParams should not also carry @fldSupplierCode, since this line already adds a
                ' parameter of that name for the WHERE clause.
                scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = strfldSupplierCode
                ' AddRange raises ArgumentException for a SqlParameter that already belongs to
                ' another command's collection, so callers must pass fresh parameter objects on
                ' each call.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.Update: Error updating record in table ""Supplier"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row of an unfiltered SELECT with no ORDER BY, so which supplier comes back
    ''' is not fixed by the query; returns Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrSupplier
        Dim drResult As clsDrSupplier = Nothing
        Try
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"
            ' Each read uses its own connection outside any caller's transaction, so rows locked
            ' by an uncommitted Update can make it wait up to the command timeout.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using daSupplier As New SqlDataAdapter(scCommand)
                        Using dtSupplier As New clsDtSupplier()
                            ' Fill loads every row of the result into the typed table before only
                            ' the first is kept.
                            daSupplier.Fill(dtSupplier)
                            If dtSupplier.Rows.Count > 0 Then
                                ' The CType cast succeeds only because the table yields
                                ' clsDrSupplier rows. The row is taken before the table's Using
                                ' block ends, and the returned row still refers to that table.
                                drResult = CType(dtSupplier.Rows(0), clsDrSupplier)
                            End If
                        End Using
                    End Using
                End Using
                ' If anything above throws, this Close is skipped, but the enclosing Using still
                ' disposes and so closes the connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataRow: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Returns the first row whose columns equal every given parameter value, or Nothing when none
    ''' match. With no parameters it behaves like the parameterless GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrSupplier
        Dim drResult As clsDrSupplier = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes @ from both ends of the name, unlike the TrimStart in Update, so a
                ' trailing @ is also dropped from the column name but kept in the parameter
                ' reference.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                ' With @fldSupplierState = "VIC" and @fldSupplierActive = True this appends "
                ' WHERE [fldSupplierState] = @fldSupplierState AND [fldSupplierActive] =
                ' @fldSupplierActive".
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's SqlParameter objects are attached directly; their names must
                    ' match the references built into the WHERE clause above.
                    scCommand.Parameters.AddRange(aspParams)
                    Using daSupplier As New SqlDataAdapter(scCommand)
                        Using dtSupplier As New clsDtSupplier()
                            daSupplier.Fill(dtSupplier)
                            If dtSupplier.Rows.Count > 0 Then
                                ' Several rows can match; only the first is returned, in an order
                                ' the query does not fix.
                                drResult = CType(dtSupplier.Rows(0), clsDrSupplier)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataRow: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Same as the filtered GetDataRow, except that string values are matched with LIKE, so the
    ''' caller can pass patterns.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrSupplier
        Dim drResult As clsDrSupplier = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only values whose runtime type is String use LIKE; numbers, Booleans, DBNull and
                ' Nothing fall to the equality test. Wildcards come from the value itself:
                ' "Steel%" matches names beginning with Steel, while a value with no % or _
                ' matches much as an equality test would.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using daSupplier As New SqlDataAdapter(scCommand)
                        Using dtSupplier As New clsDtSupplier()
                            daSupplier.Fill(dtSupplier)
                            If dtSupplier.Rows.Count > 0 Then
                                drResult = CType(dtSupplier.Rows(0), clsDrSupplier)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataRow: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Looks up one supplier by its code and returns Nothing when no row has that code.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal strfldSupplierCode As String) As clsDrSupplier
        Dim drResult As clsDrSupplier = Nothing
        Try
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier] WHERE [fldSupplierCode] = @fldSupplierCode"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers NVarChar from the String. A Nothing code leaves the
                    ' parameter without a value, so SqlClient reports it as not supplied and the
                    ' error comes back wrapped instead of Nothing being returned.
                    scCommand.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)
                    Using daSupplier As New SqlDataAdapter(scCommand)
                        Using dtSupplier As New clsDtSupplier()
                            daSupplier.Fill(dtSupplier)
                            If dtSupplier.Rows.Count > 0 Then
                                drResult = CType(dtSupplier.Rows(0), clsDrSupplier)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataRow: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Returns every Supplier row in an unspecified order. An empty table yields an empty
    ''' clsDtSupplier, not Nothing, and the caller owns and disposes the result.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtSupplier
        Dim dtResult As clsDtSupplier
        Try
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using daSupplier As New SqlDataAdapter(scCommand)
                        ' The table is created here and not disposed, unlike in GetDataRow,
                        ' because it is the return value. If Fill throws, the catch below
                        ' rethrows, so an unassigned dtResult is never returned.
                        dtResult = New clsDtSupplier()
                        daSupplier.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataTable: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Returns all rows ordered by strOrderBy, which must pass IsSafeOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtSupplier
        Dim dtResult As clsDtSupplier
        Try
            ' The sort text is checked before any SQL is built or a connection opened. A rejected
            ' value is thrown inside the Try, so it reaches the caller wrapped by the catch below.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The ORDER BY text comes from OrderByTerm and is used only after the check above has
            ' passed.
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier] ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using daSupplier As New SqlDataAdapter(scCommand)
                        dtResult = New clsDtSupplier()
                        daSupplier.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataTable: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal every parameter value, built the same way as the
    ''' filtered GetDataRow. With no parameters every row is returned.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtSupplier
        Dim dtResult As clsDtSupplier
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter adds one equality test; they are ANDed, so adding parameters can
                ' only narrow the result.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddRange fails with ArgumentException for parameters still attached to
                    ' another command, so parameter objects cannot be reused across calls.
                    scCommand.Parameters.AddRange(aspParams)
                    Using daSupplier As New SqlDataAdapter(scCommand)
                        dtResult = New clsDtSupplier()
                        daSupplier.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataTable: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Combines the equality filter of GetDataTable with the sort of GetDataTableSort; the WHERE
    ''' clause is built first because ORDER BY must follow it.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtSupplier
        Dim dtResult As clsDtSupplier
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            ' The check runs after the WHERE clause is built but still before the connection
            ' opens, so a rejected sort never reaches the database.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' ORDER BY is appended after any WHERE clause; with no parameters it follows the FROM
            ' clause directly.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using daSupplier As New SqlDataAdapter(scCommand)
                        dtResult = New clsDtSupplier()
                        daSupplier.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataTable: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Returns all rows matching every parameter, using LIKE for string values and equality for the
    ''' others, as in GetDataRowLike.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtSupplier
        Dim dtResult As clsDtSupplier
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A string such as "%Pty%" for @fldSupplierName yields "[fldSupplierName] LIKE
                ' @fldSupplierName" and matches names containing Pty. A non-string value such as
                ' True for @fldSupplierActive yields an equality test.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using daSupplier As New SqlDataAdapter(scCommand)
                        dtResult = New clsDtSupplier()
                        daSupplier.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataTable: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' Filters as GetDataTableLike does and orders the result by strOrderBy, which must pass
    ''' IsSafeOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtSupplier
        Dim dtResult As clsDtSupplier
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstWhere.ToArray(), " AND ")
            End If
            ' Validation comes after the WHERE clause is built; if it fails, the clause is
            ' discarded and no connection is opened.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The order of steps matters: ORDER BY must come after the LIKE and equality tests
            ' joined above.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using daSupplier As New SqlDataAdapter(scCommand)
                        dtResult = New clsDtSupplier()
                        daSupplier.Fill(dtResult)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataTable: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try
        ' On success the caller always receives a table, possibly empty; failures arrive only as
        ' exceptions.
        Return dtResult
    End Function

End Class
